Imports System.Text
Imports System.Security.Cryptography

Public Class Encryption

    ''' <summary>
    ''' Hashes the ASCII password with MD5 into a 32-byte key, encrypts the UTF-8 text in ECB mode
    ''' with the default padding and returns Base64; 5 text bytes pad to one 16-byte block, which
    ''' becomes 24 Base64 characters.
    ''' </summary>
    Public Shared Function Encrypt(ByVal text As String, ByVal password As String) As String

        Dim AES As New RijndaelManaged
        Dim Hash_AES As New MD5CryptoServiceProvider
        Dim encrypted As String = ""

        Dim hash(31) As Byte
        Dim temp() As Byte
        temp = Hash_AES.ComputeHash(ASCIIEncoding.ASCII.GetBytes(password))
        Array.Copy(temp, 0, hash, 0, 16)
        ' This copy starts at 15, so byte 15 ends up as digest byte 0 and byte 31 stays 0; Decrypt
        ' must build the key exactly the same way or it cannot read the result.
        Array.Copy(temp, 0, hash, 15, 16)
        AES.Key = hash
        AES.Mode = CipherMode.ECB
        Dim DESEncrypter As ICryptoTransform = AES.CreateEncryptor
        Dim Buffer As Byte() = Encoding.UTF8.GetBytes(text)
        encrypted = Convert.ToBase64String(DESEncrypter.TransformFinalBlock(Buffer, 0, Buffer.Length))
        Return encrypted

    End Function

    Public Shared Function Decrypt(ByVal text As String, ByVal password As String) As String

        Dim AES As New RijndaelManaged
        Dim Hash_AES As New MD5CryptoServiceProvider
        Dim decrypted As String = ""
        Dim hash(31) As Byte
        Dim temp() As Byte
        temp = Hash_AES.ComputeHash(ASCIIEncoding.ASCII.GetBytes(password))
        Array.Copy(temp, 0, hash, 0, 16)
        Array.Copy(temp, 0, hash, 15, 16)

        AES.Key = hash
        AES.Mode = CipherMode.ECB
        Dim DESDecrypter As ICryptoTransform = AES.CreateDecryptor
        ' Malformed Base64 input throws FormatException here, before any decryption is attempted.
        Dim Buffer As Byte() = Convert.FromBase64String(text)
        decrypted = Encoding.UTF8.GetString(DESDecrypter.TransformFinalBlock(Buffer, 0, Buffer.Length))

        Return decrypted

    End Function

End Class

''' <summary>
''' Adds no members; the shared Encrypt and Decrypt can be called through this class name as well.
''' </summary>
Public Class SelvinixCryptography
    Inherits Encryption
End Class
