' Encrypts and decrypts byte arrays and strings with Triple DES, using a key and IV fixed at
' construction. Each public call creates a fresh encryptor or decryptor and hands it to
' priTransform, which pushes the data through a CryptoStream into memory and disposes the
' transform. The string overloads add UTF-8 and Base64 conversion, so Decrypt(String) expects text
' from Encrypt(String).
Imports System.Security
Imports System.Security.Cryptography
Imports System.IO
Imports System.Text
Imports System.Convert

Namespace Jallavik.Framework.Core
Public Class clTripleDES

	Private m_des As New System.Security.Cryptography.TripleDESCryptoServiceProvider
	Private m_utf8 As New System.Text.UTF8Encoding

	Private m_key() As Byte
	Private m_iv() As Byte

	Public Function Encrypt(ByVal input() As Byte) As Byte()
        Return (priTransform(input, m_des.CreateEncryptor(m_key, m_iv)))
	End Function

	Public Function Decrypt(ByVal input() As Byte) As Byte()
        Return (priTransform(input, m_des.CreateDecryptor(m_key, m_iv)))
	End Function

	Public Function Encrypt(ByVal text As String) As String
        Dim input() As Byte = m_utf8.GetBytes(text)
        Dim output() As Byte = priTransform(input, m_des.CreateEncryptor(m_key, m_iv))

        ' InsertLineBreaks breaks the Base64 text every 76 characters, and FromBase64String in
        ' Decrypt skips that whitespace.
        Return (Convert.ToBase64String(output, Base64FormattingOptions.InsertLineBreaks))
	End Function

	Public Function Decrypt(ByVal text As String) As String
        Dim input() As Byte = Convert.FromBase64String(text)
        Dim output() As Byte = priTransform(input, m_des.CreateDecryptor(m_key, m_iv))

        Return (m_utf8.GetString(output))
	End Function

    Private Function priTransform(ByVal input() As Byte, ByVal CryptoTransform As ICryptoTransform) As Byte()
        Dim msMemory As New MemoryStream
        Try
        Dim csCryptStream As New CryptoStream(msMemory, CryptoTransform, CryptoStreamMode.Write)

        csCryptStream.Write(input, 0, input.Length)
        ' FlushFinalBlock writes the padded last block; without it the final bytes would be
        ' missing from the stream.
        csCryptStream.FlushFinalBlock()

        msMemory.Position = 0
        ' The upper bound is Length - 1, so the buffer holds exactly the bytes written.
        Dim output(CInt(msMemory.Length - 1)) As Byte
        msMemory.Read(output, 0, output.Length)

        msMemory.Close()
        csCryptStream.Close()

        Return (output)
        Finally
            msMemory.Close()
            CryptoTransform.Dispose()
        End Try
    End Function

    Protected Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal key() As Byte, ByVal iv() As Byte)
        Me.New()

        Me.m_key = key
        Me.m_iv = iv
    End Sub

    Public Sub New(ByVal sKey As String, ByVal iv() As Byte)
        ' The MD5 hash of the ASCII key is 16 bytes long and serves as the Triple DES key.
        Me.New(New MD5CryptoServiceProvider().ComputeHash(ASCIIEncoding.ASCII.GetBytes(sKey)), iv)
    End Sub

    Public Sub New(ByVal sKey As String, ByVal gGUID As Guid)
        Me.New(sKey, gGUID.ToByteArray)
    End Sub

    End Class
End Namespace
