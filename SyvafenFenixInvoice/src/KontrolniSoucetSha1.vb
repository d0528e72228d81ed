' Computes SHA-1 sums of whole files, read fully into memory, in two text forms: Base64 through a
' SHA1Managed instance and lowercase hex through a SHA1CryptoServiceProvider instance. The path
' constructors hash the file at once, and the other methods hash the file passed to them and
' overwrite the stored result, so the read-only properties show the output of the last call.
' CompareToSha1 and DejPoleBytesManager use the Base64 sum, and DejPoleBytesServiceProvider uses
' the hex one.
Imports System.IO
Imports System.Security.Cryptography

<ComClass(KontrolniSoucetSha1.ClassId, KontrolniSoucetSha1.InterfaceId, KontrolniSoucetSha1.EventsId)> _
Public Class KontrolniSoucetSha1

	''' <summary>
	''' GUID COM třídy
	''' </summary>
	Public Const ClassId As String = "C2F633A0-49CC-4ae9-8E4C-5E52EEEC3529"

	''' <summary>
	''' GUID rozhraní COM třídy
	''' </summary>
	Public Const InterfaceId As String = "3AEA2735-CB10-4fc5-9DEC-0190EA682A83"

	''' <summary>
	''' Guid pro události COM třídy
	''' </summary>
	Public Const EventsId As String = "C592FF07-C558-40d2-A689-FBBE765F5B71"

	Private _Path As String = ""
	Private _FileName As String = ""
	Private _PathFileName As String = ""
	Private _SoucetSha1 As String = ""
	Private _SoucetSha1CSP As String = ""

	''' <summary>
	''' Each algorithm object keeps its last digest in its Hash property, which the DejPoleBytes
	''' methods return.
	''' </summary>
	Private _SHA1Manager As SHA1Managed = New SHA1Managed
	Private _Sha1ServiceProvider As SHA1CryptoServiceProvider = New SHA1CryptoServiceProvider

	Public ReadOnly Property Path() As String
		Get
			Return _Path
		End Get
	End Property

	Public ReadOnly Property FileName() As String
		Get
			Return _FileName
		End Get
	End Property

	Public ReadOnly Property PathFileName() As String
		Get
			Return _PathFileName
		End Get
	End Property

	Public ReadOnly Property SoucetSha1() As String
		Get
			Return _SoucetSha1
		End Get
	End Property

	Public ReadOnly Property SoucetSha1CSP() As String
		Get
			Return _SoucetSha1CSP
		End Get
	End Property

	Public Sub New()
		' konstruktory pro COM
	End Sub

	''' <summary>
	''' For example, aPath "C:\data" and aFileName "a.xml" give PathFileName "C:\data\a.xml", which
	''' is hashed straight away.
	''' </summary>
	Public Sub New(ByVal aPath As String, ByVal aFileName As String)
		_Path = aPath
		_FileName = aFileName
		_PathFileName = IO.Path.Combine(aPath, aFileName)
		_SoucetSha1 = VytvorSoucetSha1(_PathFileName)
	End Sub

	''' <summary>
	''' With this constructor, Path and FileName stay empty.
	''' </summary>
	Public Sub New(ByVal aPathFileName As String)
		_PathFileName = aPathFileName
		_SoucetSha1 = VytvorSoucetSha1(aPathFileName)
	End Sub

	''' <summary>
	''' A 20-byte digest becomes a 28-character Base64 string ending in one "=". A missing file does
	''' not throw: the sum is set to the text FileNotFoundException and returned, and PathFileName
	''' keeps its old value.
	''' </summary>
	Public Function VytvorSoucetSha1(ByVal aPathFileName As String) As String
		Try
			_SHA1Manager.ComputeHash(File.ReadAllBytes(aPathFileName))
			_SoucetSha1 = Convert.ToBase64String(_SHA1Manager.Hash)
			' Follows the file whose sum was just computed.
			_PathFileName = aPathFileName
		Catch exs As IO.FileNotFoundException
			_SoucetSha1 = "FileNotFoundException"
		Catch ex As Exception
			Throw ex
		End Try
		Return _SoucetSha1
	End Function

	''' <summary>
	''' String.Compare returns 0 when the two values are equal; the comparison is made only against
	''' the Base64 sum, never SoucetSha1CSP.
	''' </summary>
	Public Function CompareToSha1(ByVal aSoucetSha1 As String) As Integer
		Try
			Return String.Compare(aSoucetSha1, _SoucetSha1)
		Catch ex As Exception
			Throw ex
		End Try
	End Function

	''' <summary>
	''' Each byte is written as two lowercase hex digits, giving 40 characters. Unlike
	''' VytvorSoucetSha1, a missing file throws here and PathFileName is not updated.
	''' </summary>
	Public Function VytvorSoucetSha1String(ByVal aPathFileName As String) As String
		Dim lPoleChar() As Byte
		Dim lPoleBytes() As Byte
		Dim byt As Byte
		Try
			lPoleChar = File.ReadAllBytes(aPathFileName)
			lPoleBytes = _Sha1ServiceProvider.ComputeHash(lPoleChar)
			_SoucetSha1CSP = String.Empty
			For Each byt In lPoleBytes
				_SoucetSha1CSP += byt.ToString("x2")
			Next
		Catch ex As Exception
			Throw ex
		End Try
		Return _SoucetSha1CSP
	End Function

	Public Function DejPoleBytesServiceProvider(ByVal aPathFileName As String) As Byte()
		Try
			' The given file is hashed on every call.
			VytvorSoucetSha1String(aPathFileName)
			Return _Sha1ServiceProvider.Hash
		Catch ex As Exception
			Throw ex
		End Try
	End Function

	Public Function DejPoleBytesManager(ByVal aPathFileName As String) As Byte()
		Try
			' Same rule for the Base64 sum; a missing file is reported as an exception.
			If VytvorSoucetSha1(aPathFileName) = "FileNotFoundException" Then
				Throw New IO.FileNotFoundException(Nothing, aPathFileName)
			End If
			Return _SHA1Manager.Hash
		Catch ex As Exception
			Throw ex
		End Try
	End Function

End Class
