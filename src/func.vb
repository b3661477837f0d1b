Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32
Imports WomenCalendar.SecurityTextCryptographer

''' <summary>
''' The program's shared state: the data folder, the database connection, the signed-in user and
''' the users' profile file.
''' </summary>
Public Module func

    Public Structure UserProfile
        Public strUserLogin As String
        ''' <summary>The keyed hash of the password, as text.</summary>
        Public btUserPassword As String
        ''' <summary>The user's id, kept in intUserID of every table.</summary>
        Public strUserVector As String
    End Structure

    Public strDBPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "WomenCalendar")
    Public oledbCon As New SQLConnection
    Public strUserID As String = ""
    Public blnLoginOk As Boolean = False
    ''' <summary>The users from index 1; index 0 stays empty.</summary>
    Public msUsers(0) As UserProfile

    Public Const strProfileFile As String = "users.dat"
    Private Const strRegKey As String = "Software\WomenCalendar"

    ''' <summary>Creates the data folder and, when calendar.dat is missing, the database from the shipped schema.</summary>
    Public Sub FindDB2()
        Directory.CreateDirectory(strDBPath)
        If Not File.Exists(Path.Combine(strDBPath, "calendar.dat")) Then
            oledbCon.Connection("", True)
            oledbCon.CommandNonQuery(File.ReadAllText(Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "calendar.sql")))
            oledbCon.CloseConnection()
        End If
    End Sub

    Public Sub CreateRegWC()
        Registry.CurrentUser.CreateSubKey(strRegKey).Close()
    End Sub

    Public Sub readUserProfiles()
        Dim strFile As String = Path.Combine(strDBPath, strProfileFile)
        ReDim msUsers(0)
        If Not File.Exists(strFile) Then Exit Sub
        For Each strLine As String In File.ReadAllLines(strFile, Encoding.UTF8)
            Dim strParts() As String = strLine.Split(ControlChars.Tab)
            If strParts.Length = 3 Then
                ReDim Preserve msUsers(msUsers.Length)
                msUsers(UBound(msUsers)).strUserVector = strParts(0)
                msUsers(UBound(msUsers)).strUserLogin = strParts(1)
                msUsers(UBound(msUsers)).btUserPassword = strParts(2)
            End If
        Next
    End Sub

    Public Sub writeUserProfiles()
        Dim strLines As New List(Of String)
        For i As Integer = 1 To UBound(msUsers)
            strLines.Add(msUsers(i).strUserVector & ControlChars.Tab & msUsers(i).strUserLogin & ControlChars.Tab & msUsers(i).btUserPassword)
        Next
        File.WriteAllLines(Path.Combine(strDBPath, strProfileFile), strLines, Encoding.UTF8)
    End Sub

    ''' <summary>The index in msUsers of the user with this id, 0 when there is none.</summary>
    Public Function getUserCountByVector(ByVal strVector As String) As Integer
        For i As Integer = 1 To UBound(msUsers)
            If msUsers(i).strUserVector = strVector Then Return i
        Next
        Return 0
    End Function

    ''' <summary>The index in msUsers of the user with this name, in any case, 0 when there is none.</summary>
    Public Function getUserCountByName(ByVal strName As String) As Integer
        For i As Integer = 1 To UBound(msUsers)
            If String.Compare(msUsers(i).strUserLogin, strName, True) = 0 Then Return i
        Next
        Return 0
    End Function

    Public Function findUserName(ByVal strName As String) As Boolean
        Return getUserCountByName(strName) > 0
    End Function

    Public Function getHashWithKey(ByVal strText As String, ByVal strKey As String) As String
        Using hmac As New HMACSHA256(Encoding.UTF8.GetBytes(strKey))
            Return Convert.ToBase64String(hmac.ComputeHash(Encoding.UTF8.GetBytes(strText)))
        End Using
    End Function

    ''' <summary>The id of the user set for automatic sign-in, or "".</summary>
    Public Function isAutoLogin() As String
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(strRegKey)
            If key Is Nothing Then Return ""
            Return CStr(key.GetValue("AutoLogin", ""))
        End Using
    End Function

    Public Function setAutoLogin(ByVal intUserCount As Integer) As Boolean
        Try
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(strRegKey)
                key.SetValue("AutoLogin", msUsers(intUserCount).strUserVector)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function deleteAutoLogin(ByVal intUserCount As Integer) As Boolean
        Try
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(strRegKey)
                If CStr(key.GetValue("AutoLogin", "")) = msUsers(intUserCount).strUserVector Then key.DeleteValue("AutoLogin")
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Encrypts or decrypts a comment with a key and IV made from the user's id.</summary>
    Public Function CryptUserData(ByVal strText As String, ByVal strUser As String, ByVal blnEncrypt As Boolean) As String
        If strText = "" Then Return ""
        Dim btHash() As Byte
        Using md5 As MD5 = MD5.Create()
            btHash = md5.ComputeHash(Encoding.UTF8.GetBytes(strUser))
        End Using
        Cryptographer.Key = btHash.Take(8).ToArray()
        Cryptographer.IV = btHash.Skip(8).ToArray()
        If blnEncrypt Then Return Cryptographer.EncryptData(strText)
        Return Cryptographer.DecryptData(strText)
    End Function

    ''' <summary>Breaks the text into lines of at most intWidth characters, at spaces.</summary>
    Public Function FormatStrVbCrlf(ByVal strText As String, ByVal intWidth As Integer) As String
        Dim sbResult As New StringBuilder
        For Each strLine As String In strText.Replace(vbCrLf, vbLf).Split(ControlChars.Lf)
            Dim strCurrent As String = ""
            For Each strWord As String In strLine.Split(" "c)
                Do While strWord.Length > intWidth
                    If strCurrent <> "" Then sbResult.Append(strCurrent & vbCrLf) : strCurrent = ""
                    sbResult.Append(strWord.Substring(0, intWidth) & vbCrLf)
                    strWord = strWord.Substring(intWidth)
                Loop
                If strCurrent = "" Then
                    strCurrent = strWord
                ElseIf strCurrent.Length + 1 + strWord.Length <= intWidth Then
                    strCurrent &= " " & strWord
                Else
                    sbResult.Append(strCurrent & vbCrLf)
                    strCurrent = strWord
                End If
            Next
            sbResult.Append(strCurrent & vbCrLf)
        Next
        Return sbResult.ToString(0, sbResult.Length - 2)
    End Function

End Module
