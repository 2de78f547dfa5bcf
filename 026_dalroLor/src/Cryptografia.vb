Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Provides reversible text encryption and a one-way hash, both using TripleDES in ECB mode with a
''' key taken as the MD5 digest of a fixed passphrase. clsCrypto encrypts when Operacao is True and
''' decrypts otherwise. clsCryptHash encrypts with the second passphrase, Base64-encodes the result
''' and MD5-hashes that text. The provider objects are shared fields, so each method resets Key and
''' Mode before creating its transform. Every path catches errors and returns an empty string.
''' </summary>
Public Class Cryptografia

    Private myKey As String
    Private myKeyHash As String
    Private des As New TripleDESCryptoServiceProvider
    Private hashmd5 As New MD5CryptoServiceProvider

    Public Sub New()
        myKey = "@159!357%"
        myKeyHash = "@h00%88!"
    End Sub

    Public Function clsCrypto(ByVal texto As String, ByVal Operacao As Boolean) As String

        Try
            If Operacao = True Then
                Return Cifra(texto)
            Else
                Return DeCifra(texto)
            End If
        Catch ex As Exception : Return ""
        End Try
    End Function

    Public Function clsCryptHash(ByVal texto As String)
        Return CifraHash(texto)
    End Function

    Private Function DeCifra(ByVal texto As String) As String
        Try
            ' The MD5 digest is 16 bytes, which is a valid TripleDES key length, so it can be
            ' assigned directly.
            des.Key = hashmd5.ComputeHash(ASCIIEncoding.ASCII.GetBytes(myKey))
            des.Mode = CipherMode.ECB
            Dim encrypt As ICryptoTransform = des.CreateDecryptor()
            ' Input that is not valid Base64, or ciphertext made with another key, throws here and
            ' ends in "".
            Dim buff As Byte() = Convert.FromBase64String(texto)
            Return Encoding.ASCII.GetString(encrypt.TransformFinalBlock(buff, 0, buff.Length))
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Function Cifra(ByVal texto As String) As String
        Try
            des.Key = hashmd5.ComputeHash(ASCIIEncoding.ASCII.GetBytes(myKey))
            des.Mode = CipherMode.ECB
            Dim encrypt As ICryptoTransform = des.CreateEncryptor()
            ' ASCII encoding turns each non-ASCII character into '?', so such characters do not
            ' come back after decryption.
            Dim buff As Byte() = ASCIIEncoding.ASCII.GetBytes(texto)
            ' Padding rounds the input up to 8-byte blocks. For example, 5 bytes give 8 bytes,
            ' which is 12 Base64 characters, and 8 bytes give 16 bytes, which is 24 characters.
            Return Convert.ToBase64String(encrypt.TransformFinalBlock(buff, 0, buff.Length))
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Function CifraHash(ByVal texto As String) As String
        Try
            des.Key = hashmd5.ComputeHash(ASCIIEncoding.ASCII.GetBytes(myKeyHash))
            des.Mode = CipherMode.ECB
            Dim encrypt As ICryptoTransform = des.CreateEncryptor()
            Dim buff As Byte() = ASCIIEncoding.ASCII.GetBytes(texto)
            ' The chain runs ASCII bytes, then encryption, then Base64, then ASCII bytes, then
            ' MD5, then hex. With a fixed key and ECB mode, equal inputs always give equal hashes.
            Return GetString(hashmd5.ComputeHash(ASCIIEncoding.ASCII.GetBytes(Convert.ToBase64String(encrypt.TransformFinalBlock(buff, 0, buff.Length)))))
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Each byte becomes two uppercase hex digits, for example 10 becomes "0A". The 16 MD5 bytes
    ''' therefore give 32 characters.
    ''' </summary>
    Private Function GetString(ByVal bytes As Byte())
        Dim sb As New StringBuilder()
        For Each b As Byte In bytes
            sb.Append(b.ToString("X2"))
        Next
        Return sb.ToString()
    End Function
End Class
