#Region " Imports "

Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

#End Region

Namespace SecurityTextCryptographer
''' <summary>
''' The Cryptographer class consumes the different cryptographic service provider to
''' implement encrypting and decrypting text.
''' </summary>
Public Class Cryptographer

#Region " Instance Member Declarations "

    ''' <summary>
    ''' Shared by every call in the process, so text encrypted under one Key decrypts only while
    ''' that same Key is still set.
    ''' </summary>
    Private Shared KeyByteArray() As Byte
    Private Shared IVByteArray() As Byte

#End Region

#Region " Constructors & Destructors Declarations "


    ''' <summary>
    ''' Used only to generate keys and IVs; EncryptData and DecryptData each build their own
    ''' provider from the Key and IV properties.
    ''' </summary>
    Private Shared des As New DESCryptoServiceProvider()

    ''' <summary>
    ''' Runs once before the class is first used, so Key and IV already hold random values when
    ''' EncryptData or DecryptData is first called.
    ''' </summary>
    Shared Sub New()
        des.GenerateIV()
        des.GenerateKey()
        IV = des.IV
        Key = des.Key
    End Sub 'New

    ''' <summary>
    ''' Returns a fresh IV without storing it; assign the result to IV for it to take effect.
    ''' </summary>
    Public Shared Function GenerateIV() As Byte()
        des.GenerateIV()
        GenerateIV = des.IV
    End Function 'GenerateIV

    ''' <summary>
    ''' Returns a fresh key without storing it; assign the result to Key for it to take effect.
    ''' </summary>
    Public Shared Function GenerateKey() As Byte()
        des.GenerateKey()
        GenerateKey = des.Key
    End Function 'GenerateKey

#End Region

#Region " Property Declarations "

    Public Shared Property IV() As Byte()
        Get
            IV = IVByteArray
        End Get
        Set(ByVal Value As Byte())
            IVByteArray = Value
        End Set
    End Property

    Public Shared Property Key() As Byte()
        Get
            Key = KeyByteArray
        End Get
        Set(ByVal Value As Byte())
            KeyByteArray = Value
        End Set
    End Property

#End Region

#Region " Encrypt Method Declaration  "

    ''' <summary>
    ''' Example: "ab" becomes 4 UTF-16 bytes, is padded to one 8-byte DES block, and comes back as
    ''' 12 Base64 characters.
    ''' </summary>
    Public Shared Function EncryptData(ByVal inputString As String) As String

        Dim ms As MemoryStream
        Dim cs As CryptoStream
        Dim encryptedString As String
        Dim bytIn() As Byte
        Dim bytOut() As Byte
        Dim unicodeTextConverter As UnicodeEncoding = New UnicodeEncoding()

        bytIn = unicodeTextConverter.GetBytes(inputString)
        ms = New MemoryStream()
        Dim provider As DES = New DESCryptoServiceProvider()
        cs = New CryptoStream(ms, provider.CreateEncryptor(Key, IV), CryptoStreamMode.Write)
        cs.Write(bytIn, 0, bytIn.Length)
        ' Closing writes the final padded block into ms; ToArray still works on the closed
        ' MemoryStream.
        cs.Close()
        bytOut = ms.ToArray()
        encryptedString = Convert.ToBase64String(bytOut)
        ms.Close()

        EncryptData = encryptedString

    End Function 'EncryptData

#End Region

#Region " Decrypt Method Declaration "

    ''' <summary>
    ''' Input must be valid Base64, or FromBase64String throws FormatException.
    ''' </summary>
    Public Shared Function DecryptData(ByVal inputString As String) As String

        Dim ms As MemoryStream
        Dim cs As CryptoStream
        Dim decryptedString As String
        Dim bytIn() As Byte
        Dim bytOut() As Byte
        Dim unicodeTextConverter As UnicodeEncoding = New UnicodeEncoding()

        bytIn = Convert.FromBase64String(inputString)
        ms = New MemoryStream()
        Dim provider As DES = New DESCryptoServiceProvider()
        cs = New CryptoStream(ms, provider.CreateDecryptor(Key, IV), CryptoStreamMode.Write)
        cs.Write(bytIn, 0, bytIn.Length)
        ' The final block is decrypted and its padding stripped here, so a Key or IV that differs
        ' from the one used by EncryptData usually throws CryptographicException at this call.
        cs.Close()
        bytOut = ms.ToArray()
        decryptedString = unicodeTextConverter.GetString(bytOut)
        ms.Close()

        DecryptData = decryptedString

    End Function 'DecryptData

#End Region

End Class
End Namespace
