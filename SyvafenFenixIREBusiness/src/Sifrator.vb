Imports System.Text
Imports System.IO
Imports System.Security.Cryptography

Public NotInheritable Class Sifrator
    ' Create the provider.
    Private Shared TripleDes As New TripleDESCryptoServiceProvider

    Private Sub New(ByVal key As String)
        ' Initialize the provider.
        TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
        TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
    End Sub
    Private Shared _Sifrator As New Sifrator("fenix")

    Private Function TruncateHash(ByVal key As String, _
        ByVal length As Integer) As Byte()

        Dim sha1 As New SHA1CryptoServiceProvider

        ' Hash the key.
        Dim keyBytes() As Byte = _
            System.Text.Encoding.Unicode.GetBytes(key)
        Dim hash() As Byte = sha1.ComputeHash(keyBytes)

        ' Truncate or pad the hash.
        ReDim Preserve hash(length - 1)
        Return hash
    End Function
    Shared Function EncryptData( _
            ByVal plaintext As String) As String

        ' Convert the plaintext string to a byte array.
        Dim plaintextBytes() As Byte = _
            System.Text.Encoding.Unicode.GetBytes(plaintext)

        ' Create the stream.
        Dim ms As New System.IO.MemoryStream
        ' Create the encoder to write to the stream.
        Dim encStream As New CryptoStream(ms, _
            TripleDes.CreateEncryptor(), _
            System.Security.Cryptography.CryptoStreamMode.Write)

        ' Use the crypto stream to write the byte array to the stream.
        encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
        encStream.FlushFinalBlock()

        ' Convert the encrypted stream to a printable string.
        Return Convert.ToBase64String(ms.ToArray)
    End Function 'EncryptData
    Friend Shared Function DecryptData( _
            ByVal encryptedtext As String) As String
        Dim radekVratit As String = ""
        ' Convert the encrypted text string to a byte array.
        If encryptedtext = "" Or encryptedtext Is Nothing Then
            Return radekVratit
        End If

        Try
            Dim encryptedBytes() As Byte = _
                Convert.FromBase64String(encryptedtext)

            ' Create the stream.
            Dim ms As New System.IO.MemoryStream
            ' Create the decoder to write to the stream.
            Dim decStream As New CryptoStream(ms, _
                TripleDes.CreateDecryptor(), _
                System.Security.Cryptography.CryptoStreamMode.Write)

            ' Use the crypto stream to write the byte array to the stream.
            decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
            decStream.FlushFinalBlock()

            radekVratit = System.Text.Encoding.Unicode.GetString(ms.ToArray)
        Catch ex As Exception

        End Try

        Return radekVratit
    End Function 'DecryptData

End Class
