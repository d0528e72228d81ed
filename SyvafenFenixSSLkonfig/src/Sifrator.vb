Imports System.Security.Cryptography
Imports System.Text
Imports System.IO

''' <summary>
''' Trida pro sifrovani a desifrovani retezce
''' Tuto tridu pouziva pouze naše aplikace
''' </summary>
Public NotInheritable Class Sifrator

    ''' <summary>
    ''' provadi vlastni sifrovani
    ''' </summary>
    Private TripleDes As New TripleDESCryptoServiceProvider

    ''' <summary>
    ''' Konstruktor - inicializuje sifrovaci/desifrovaci proces
    ''' </summary>
    ''' <param name="key">dodavan zkraceny hash davajici klic trifrovani</param>
    Public Sub New(ByVal key As String)
        ' inicializace vektoru

        TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
        TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
    End Sub

    Private Function TruncateHash( _
    ByVal key As String, _
    ByVal length As Integer) As Byte()

        Dim sha1 As New SHA1CryptoServiceProvider

        ' inicializace 
        Dim keyBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(key)
        Dim hash() As Byte = sha1.ComputeHash(keyBytes)

        ReDim Preserve hash(length - 1)
        Return hash
    End Function

    ''' <summary>
    ''' Zasifruje dodany text
    ''' </summary>
    ''' <param name="plaintext">text, ktery ma byt zasifrovan</param>
    Public Function EncryptData(ByVal plaintext As String) As String
        ' Inicializace
        Dim plaintextBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(plaintext)
        Dim ms As New System.IO.MemoryStream
        Dim encStream As New CryptoStream(ms, TripleDes.CreateEncryptor(), System.Security.Cryptography.CryptoStreamMode.Write)

        ' zasifrovani vstupu
        encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
        encStream.FlushFinalBlock()

        Return Convert.ToBase64String(ms.ToArray)
    End Function

    ''' <summary>
    ''' Desifruje dodany text
    ''' </summary>
    ''' <param name="encryptedtext">text, ktery ma byt desifrovan</param>
    Public Function DecryptData(ByVal encryptedtext As String) As String
        ' Pokud je dodán textový řetězec, probíhá desifrování
        If encryptedtext = "" Or encryptedtext Is Nothing Then
            Return ""
        Else
            Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)
            Dim ms As New System.IO.MemoryStream
            Dim decStream As New CryptoStream(ms, TripleDes.CreateDecryptor(), System.Security.Cryptography.CryptoStreamMode.Write)
            ' Dešifrování dane zprávy
            decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
            decStream.FlushFinalBlock()

            Return System.Text.Encoding.Unicode.GetString(ms.ToArray)
        End If
    End Function
End Class
