' ResxGen: writes src/frmCalendar.resx, src/frmAbout.resx and src/frmUserEdit.resx, the designer
' resources that the forms' InitializeComponent reads. The original art is missing, so every image
' is a blank (transparent) placeholder of the size the designer code sets.
' Build:  dotnet build tools/ResxGen/ResxGen.vbproj
' Run:    mono tools/ResxGen/bin/Debug/net48/ResxGen.exe [srcDir]   (srcDir defaults to ./src)
' Bitmaps and icons are stored as byte arrays (PNG / .ico bytes) with a type converter type; each
' ImageList.ImageStream is a BinaryFormatter payload of System.Windows.Forms.ImageListStreamer whose
' "Data" is "MSFt" + run-length coded ("count, byte" pairs) image list: a 28-byte "IL" header, a
' 32bpp BMP holding the images four to a row, and a 1bpp BMP mask (set bits = transparent).
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text

Module ResxGen

    ' Serializes as an ImageListStreamer without needing Windows Forms to build one.
    <Serializable>
    Private Class StreamerPayload
        Implements ISerializable
        Private ReadOnly _data As Byte()
        Public Sub New(data As Byte())
            _data = data
        End Sub
        Public Sub GetObjectData(info As SerializationInfo, context As StreamingContext) Implements ISerializable.GetObjectData
            info.FullTypeName = "System.Windows.Forms.ImageListStreamer"
            info.AssemblyName = "System.Windows.Forms, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089"
            info.AddValue("Data", _data)
        End Sub
    End Class

    Private Const BitmapType As String = "System.Drawing.Bitmap, System.Drawing, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"
    Private Const IconType As String = "System.Drawing.Icon, System.Drawing, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"
    Private Const ObjectMime As String = "application/x-microsoft.net.object.binary.base64"
    Private Const BytesMime As String = "application/x-microsoft.net.object.bytearray.base64"

    Sub Main(args As String())
        Dim srcDir As String = If(args.Length > 0, args(0), "src")
        Dim png16 As Byte() = BlankPng(16, 16)
        Dim icon As Byte() = BlankIcon(16)

        Dim calendar As New StringBuilder()
        AddObject(calendar, "imglIcons16x16.ImageStream", ImageStream(16, 16, 5))
        For Each name In {"MenuUser", "MenuExit", "MnBack", "MnNext", "MnNow", "MenuHelp", "MenuSite", "MenuAbout",
                          "btnPrevMonth", "btnNextMonth", "btnNow", "Tool1", "Tool5", "Tool6", "lblEditUser",
                          "ckbOvulazia", "ckbBaby", "ckbFreeSex", "ckbFirstDay", "ckbNextDay", "Label1"}
            AddBytes(calendar, name & ".Image", BitmapType, png16)
        Next
        AddObject(calendar, "imgComment.ImageStream", ImageStream(38, 32, 4))
        AddObject(calendar, "ImageList1.ImageStream", ImageStream(56, 54, 1))
        AddBytes(calendar, "$this.Icon", IconType, icon)
        WriteResx(Path.Combine(srcDir, "frmCalendar.resx"), calendar)

        Dim about As New StringBuilder()
        AddBytes(about, "PictureBox1.BackgroundImage", BitmapType, BlankPng(152, 184))
        AddBytes(about, "$this.Icon", IconType, icon)
        WriteResx(Path.Combine(srcDir, "frmAbout.resx"), about)

        Dim userEdit As New StringBuilder()
        AddObject(userEdit, "ImageList1.ImageStream", ImageStream(24, 24, 1))
        WriteResx(Path.Combine(srcDir, "frmUserEdit.resx"), userEdit)
    End Sub

    Private Sub AddBytes(sb As StringBuilder, name As String, type As String, bytes As Byte())
        sb.AppendFormat("  <data name=""{0}"" type=""{1}"" mimetype=""{2}"">{4}    <value>{3}</value>{4}  </data>{4}",
                        name, type, BytesMime, Convert.ToBase64String(bytes), vbCrLf)
    End Sub

    Private Sub AddObject(sb As StringBuilder, name As String, bytes As Byte())
        sb.AppendFormat("  <data name=""{0}"" mimetype=""{1}"">{3}    <value>{2}</value>{3}  </data>{3}",
                        name, ObjectMime, Convert.ToBase64String(bytes), vbCrLf)
    End Sub

    Private Sub WriteResx(fileName As String, data As StringBuilder)
        Dim text As String =
            "<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf &
            "<root>" & vbCrLf &
            "  <resheader name=""resmimetype""><value>text/microsoft-resx</value></resheader>" & vbCrLf &
            "  <resheader name=""version""><value>2.0</value></resheader>" & vbCrLf &
            "  <resheader name=""reader""><value>System.Resources.ResXResourceReader, System.Windows.Forms, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089</value></resheader>" & vbCrLf &
            "  <resheader name=""writer""><value>System.Resources.ResXResourceWriter, System.Windows.Forms, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089</value></resheader>" & vbCrLf &
            data.ToString() & "</root>" & vbCrLf
        File.WriteAllText(fileName, text, New UTF8Encoding(False))
        Console.WriteLine("wrote " & fileName)
    End Sub

    ' A fully transparent PNG, keeping only its IHDR, IDAT and IEND chunks.
    Private Function BlankPng(width As Integer, height As Integer) As Byte()
        Dim png As Byte()
        Using bmp As New Bitmap(width, height, PixelFormat.Format32bppArgb), ms As New MemoryStream()
            bmp.Save(ms, ImageFormat.Png)
            png = ms.ToArray()
        End Using
        Dim result As New MemoryStream()
        result.Write(png, 0, 8)                                             ' PNG signature
        Dim pos As Integer = 8
        While pos < png.Length
            Dim length As Integer = (CInt(png(pos)) << 24) Or (CInt(png(pos + 1)) << 16) Or (CInt(png(pos + 2)) << 8) Or png(pos + 3)
            Dim kind As String = Encoding.ASCII.GetString(png, pos + 4, 4)
            If kind = "IHDR" OrElse kind = "IDAT" OrElse kind = "IEND" Then result.Write(png, pos, length + 12)
            pos += length + 12
        End While
        Return result.ToArray()
    End Function

    ' A one-image .ico: 32bpp, every pixel transparent (alpha 0 and AND mask set).
    Private Function BlankIcon(size As Integer) As Byte()
        Dim maskStride As Integer = ((size + 31) \ 32) * 4
        Dim imageBytes As Integer = 40 + size * size * 4 + maskStride * size
        Using ms As New MemoryStream(), w As New BinaryWriter(ms)
            w.Write(0S) : w.Write(1S) : w.Write(1S)                      ' ICONDIR: reserved, type icon, 1 image
            w.Write(CByte(size)) : w.Write(CByte(size)) : w.Write(CByte(0)) : w.Write(CByte(0))
            w.Write(1S) : w.Write(32S) : w.Write(imageBytes) : w.Write(22) ' planes, bpp, size, offset
            WriteInfoHeader(w, size, size * 2, 32, 0)                       ' height counts XOR + AND parts
            w.Write(New Byte(size * size * 4 - 1) {})
            For n = 1 To maskStride * size : w.Write(CByte(&HFF)) : Next
            Return ms.ToArray()
        End Using
    End Function

    Private Sub WriteInfoHeader(w As BinaryWriter, width As Integer, height As Integer, bpp As Short, imageSize As Integer)
        w.Write(40) : w.Write(width) : w.Write(height) : w.Write(1S) : w.Write(bpp)
        w.Write(0) : w.Write(imageSize) : w.Write(0) : w.Write(0) : w.Write(0) : w.Write(0)
    End Sub

    ' A BMP file as image lists store it: bfSize holds only the headers and palette, biSizeImage the bits.
    Private Sub WriteBmp(w As BinaryWriter, width As Integer, height As Integer, bpp As Short, palette As Integer(), fill As Byte)
        Dim stride As Integer = ((width * bpp + 31) \ 32) * 4
        Dim offBits As Integer = 14 + 40 + palette.Length * 4
        w.Write(Encoding.ASCII.GetBytes("BM")) : w.Write(offBits) : w.Write(0) : w.Write(offBits)
        WriteInfoHeader(w, width, height, bpp, stride * height)
        For Each c In palette : w.Write(c) : Next
        For n = 1 To stride * height : w.Write(fill) : Next
    End Sub

    ' The serialized ImageListStreamer of count blank cx-by-cy images.
    Private Function ImageStream(cx As Integer, cy As Integer, count As Integer) As Byte()
        Dim rows As Integer = (count + 3) \ 4
        Dim raw As New MemoryStream()
        Using w As New BinaryWriter(raw)
            w.Write(Encoding.ASCII.GetBytes("IL")) : w.Write(&H101S)   ' magic "IL", version 0x101
            w.Write(CShort(count)) : w.Write(CShort(count)) : w.Write(4S)   ' images, allocated, grow
            w.Write(CShort(cx)) : w.Write(CShort(cy))
            w.Write(-1)                                                     ' background: CLR_NONE
            w.Write(&H21S)                                                  ' ILC_COLOR32 Or ILC_MASK
            For n = 1 To 4 : w.Write(-1S) : Next                            ' no overlay images
            WriteBmp(w, 4 * cx, rows * cy, 32, {}, 0)
            WriteBmp(w, 4 * cx, rows * cy, 1, {0, &HFFFFFF}, &HFF)
        End Using

        Dim data As New MemoryStream()
        data.Write(Encoding.ASCII.GetBytes("MSFt"), 0, 4)
        Dim bytes As Byte() = raw.ToArray()
        Dim i As Integer = 0
        While i < bytes.Length
            Dim run As Integer = 1
            While run < 255 AndAlso i + run < bytes.Length AndAlso bytes(i + run) = bytes(i)
                run += 1
            End While
            data.WriteByte(CByte(run)) : data.WriteByte(bytes(i))
            i += run
        End While

        Using ms As New MemoryStream()
            Dim formatter As New BinaryFormatter()
            formatter.Serialize(ms, New StreamerPayload(data.ToArray()))
            Return ms.ToArray()
        End Using
    End Function

End Module
