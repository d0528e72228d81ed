Option Strict On
Option Explicit On

Imports System
Imports System.IO
Imports System.Text
Imports System.Security
Imports System.Security.Cryptography

''' <summary>
''' Sifrator použitý při kryptografii.
''' </summary>
Public NotInheritable Class Sifrator

   Private TripleDes As Cryptography.TripleDESCryptoServiceProvider

   Public Sub New(ByVal key As String)
      ' Initialize the crypto provider.
      TripleDes = New Cryptography.TripleDESCryptoServiceProvider
      TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
      TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
   End Sub

   Private Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()
      Dim sha1 As New Cryptography.SHA1CryptoServiceProvider

      ' Hash the key.
      Dim keyBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(key)
      Dim hash() As Byte = sha1.ComputeHash(keyBytes)

      ' Truncate or pad the hash.
      ReDim Preserve hash(length - 1)
      Return hash
   End Function
   ' The function used to encrypt the data.
   Public Function EncryptData(ByVal plaintext As String) As String
      ' Convert the plaintext string to a byte array.
      Dim plaintextBytes() As Byte
      plaintextBytes = System.Text.Encoding.Unicode.GetBytes(plaintext)

      ' Get the crypto stream.
      Dim ms As New IO.MemoryStream
      Dim encStream As New Cryptography.CryptoStream(ms, TripleDes.CreateEncryptor, _
      Cryptography.CryptoStreamMode.Write)

      ' Write the plaintext to the crypto stream.
      encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
      encStream.FlushFinalBlock()

      ' Get the encrypted array of bytes.
      Return Convert.ToBase64String(ms.ToArray)
   End Function

   ' The function used to decrypt the data.
   Public Function DecryptData(ByVal encryptedtext As String) As String
      If encryptedtext = "" Or encryptedtext Is Nothing Then Return ""

      ' Convert the ciphertext string into a byte array.
      Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)

      ' Get the crypto stream.
      Dim ms As New IO.MemoryStream
      Dim decStream As New Cryptography.CryptoStream(ms, TripleDes.CreateDecryptor, _
      Cryptography.CryptoStreamMode.Write)

      ' Write the encrypted bytes to the crypto stream.
      decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
      decStream.FlushFinalBlock()

      ' Get the string from the memory stream.
      Return System.Text.Encoding.Unicode.GetString(ms.ToArray)
   End Function

End Class
