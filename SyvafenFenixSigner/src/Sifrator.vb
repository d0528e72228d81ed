Imports System.IO
Imports System.Security.Cryptography
Imports System.Text


''' <summary>
''' Provides two reversible string and byte transforms. Passwords are XORed with a repeating key,
''' then hex-encoded with a two-digit length prefix, and decrypting undoes these steps in reverse
''' order. Byte arrays go through Triple DES on one shared provider, whose key and IV are set once
''' by the shared instance's constructor.
''' </summary>
Public Class Sifrator

    Private Shared TripleDes As New TripleDESCryptoServiceProvider

    ''' <summary>
    ''' Exists only so its constructor configures TripleDes. It must stay declared after TripleDes,
    ''' because shared initializers run in textual order.
    ''' </summary>
    Private Shared _Sifrator As New Sifrator("fenix")

#Region " CTI PIS heslo - kompatibilita s ASDD "

    Friend Shared Function EncryptPwd(ByVal pwd As String) As String
        Sifruj(pwd, "heslo")
        Return CtiPisHeslo(pwd, True)
    End Function

    Friend Shared Function DecryptPwd(ByVal pwdEncrypted As String) As String
        Dim pwd As String = CtiPisHeslo(pwdEncrypted, False)
        Sifruj(pwd, "heslo")
        Return pwd
    End Function

    Friend Shared Function CtiPisHeslo(ByVal Strg As String, ByVal co As Boolean) As String
        Dim sh As String = ""
        Dim i As Integer
        Dim a As String
        If co Then
            For i = 1 To Len(Strg)
                a = Hex(Asc(Mid$(Strg, i, 1)))
                If Len(a) = 1 Then a = "0" + a
                sh = sh + a
            Next
            ' The prefix counts hex digits, not characters: "AB" becomes "4142" and then "044142".
            ' Decoding reads only two prefix digits, so input must give at most 99 hex digits.
            sh = Format(Len(sh), "00") + sh
            CtiPisHeslo = sh
        Else
            ' Keeps the counted hex digits after the prefix, so "044142" yields "4142" and then
            ' "AB".
            Strg = Mid$(Strg, 3, CInt(Val(Left$(Strg, 2))))
            sh = ""
            For i = 1 To Len(Strg) Step 2
                a = Mid$(Strg, i, 2)
                sh = sh + Chr(CInt(Val("&H" + a)))
            Next
            CtiPisHeslo = sh
        End If
    End Function

    Friend Shared Sub Sifruj(ByRef vstup As String, ByVal klic As String)
        Dim hlp As Integer
        Dim i As Integer
        Dim d As Integer = 0
        Dim ll As Integer = Len(klic)
        For i = 1 To Len(vstup)
            ' At multiples of the key length, i Mod ll is 0, so d = -1 adds ll back to pick the
            ' last key character. With a 5-character key, i=5 uses position 5 and i=6 uses
            ' position 1. XOR is self-inverse, so this one routine both encrypts and decrypts.
            If i Mod ll = 0 Then
                d = -1
            Else
                d = 0
            End If
            hlp = Asc(Mid$(klic, i Mod ll - ll * d, 1))
            Mid$(vstup, i, 1) = Chr(Asc(Mid$(vstup, i, 1)) Xor hlp)
        Next i
    End Sub

#End Region

#Region "Sifrovani retezcem dat"

    Private Sub New(ByVal key As String)

        ' SHA1 yields 20 bytes. The default 24-byte key is zero-padded and the 8-byte IV is
        ' truncated.
        TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
        TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
    End Sub

    Private Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()

        Dim sha1 As New SHA1CryptoServiceProvider

        ' Hash the key.
        Dim keyBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(key)
        Dim hash() As Byte = sha1.ComputeHash(keyBytes)

        ' Truncate or pad the hash.
        ReDim Preserve hash(length - 1)
        Return hash

    End Function


#End Region

#Region "Sifrovani pouze dat ve tvaru POLE BAJTU"

    Public Shared Function EncryptDataBajty(ByVal dataKSifrovani() As Byte) As Byte()

        Dim msEncrypt As New MemoryStream()
        Dim csEncrypt As New CryptoStream(msEncrypt, TripleDes.CreateEncryptor(), CryptoStreamMode.Write)

        csEncrypt.Write(dataKSifrovani, 0, dataKSifrovani.Length)
        ' Writes the padded final block; without it the last block is lost.
        csEncrypt.FlushFinalBlock()

        Return msEncrypt.ToArray()

    End Function

    Friend Shared Function DecryptDataBajty(ByVal zasifrovanaData() As Byte) As Byte()

        Dim vysledek() As Byte = Nothing
        Try
            Dim msDecrypt As New MemoryStream()
            Dim csDecrypt As New CryptoStream(msDecrypt, TripleDes.CreateDecryptor(), CryptoStreamMode.Write)

            csDecrypt.Write(zasifrovanaData, 0, zasifrovanaData.Length)
            csDecrypt.FlushFinalBlock()

            vysledek = msDecrypt.ToArray()

        Catch ex As Exception

        End Try
        ' Returns Nothing if decryption threw, for example on bad padding.
        Return vysledek

    End Function

#End Region

End Class
