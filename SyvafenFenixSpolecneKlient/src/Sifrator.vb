Imports System.Security.Cryptography

''' <summary>
''' Heslo v INI souboru přihlášení: zapisují ho programy svým Sifratorem (TripleDES, klíč "fenix"),
''' tato knihovna ho při čtení profilu jen dešifruje stejným postupem.
''' </summary>
Friend NotInheritable Class Sifrator
    ''' <summary>
    ''' One shared provider, configured by the constructor that _Sifrator's initializer runs. Shared
    ''' fields initialize in declaration order, so it exists before that constructor uses it.
    ''' </summary>
    Private Shared TripleDes As New TripleDESCryptoServiceProvider

    Private Sub New(ByVal key As String)
        ' KeySize is 192 bits, so 24 bytes are needed; SHA-1 gives 20, and the last 4 become
        ' zeros.
        TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
        TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
    End Sub
    ''' <summary>
    ''' Never read; it exists so that the constructor runs and sets the key and IV.
    ''' </summary>
    Private Shared _Sifrator As New Sifrator("fenix")

    Private Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()
        Dim sha1 As New SHA1CryptoServiceProvider
        Dim hash() As Byte = sha1.ComputeHash(System.Text.Encoding.Unicode.GetBytes(key))
        ' Cuts the 20-byte hash to the length, e.g. 8 bytes for the IV, or pads it with zeros when
        ' the length is longer.
        ReDim Preserve hash(length - 1)
        Return hash
    End Function

    Friend Shared Function DecryptData(ByVal encryptedtext As String) As String
        Dim radekVratit As String = ""
        ' In VB, Nothing also compares equal to "", so both cases return "".
        If encryptedtext = "" Or encryptedtext Is Nothing Then Return radekVratit
        Try
            Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)
            Dim ms As New System.IO.MemoryStream
            Dim decStream As New CryptoStream(ms, TripleDes.CreateDecryptor(), CryptoStreamMode.Write)
            decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
            decStream.FlushFinalBlock()
            ' Decoded as UTF-16, which must match the encoding used by the encrypting side.
            radekVratit = System.Text.Encoding.Unicode.GetString(ms.ToArray)
        Catch ex As Exception
        End Try
        ' "" also comes back for bad Base64, wrong padding or any other decryption failure.
        Return radekVratit
    End Function
End Class
