' Downloads one URL to a local file with WebClient and keeps the address, target path and error
' text of the last attempt in fields read through read-only properties. DownloadFile returns True
' only when both the download and the write to disk succeed. VersionDll reports the version of the
' assembly that contains this class.
Imports System.Net
' Implementace new programmers model  
<ComClass(FileFromWeb.ClassId, FileFromWeb.InterfaceId, FileFromWeb.EventsId)> _
Public Class FileFromWeb
    Public Const ClassId As String = "9F46EBED-2A5E-44a9-A888-91489E45779F"
    Public Const InterfaceId As String = "EA3DEBF8-E7C8-4a80-80D8-A239B2E31684"
    Public Const EventsId As String = "6AF80EE0-C5BB-4c6d-ABA5-B59CDF839E71"
    Private mAdress As String = String.Empty
    Private mLocalFileName As String = String.Empty
    Private mErrString As String = String.Empty
    Private mErrMessage As String = String.Empty

    ' ***************************************************************************
    'Strahuje soubor ze zadane adresy do definovaneho umisteni na lokalnim disku
    ' ***************************************************************************
    Public Function DownloadFile(ByVal Adress As String, ByVal LocalFileName As String, ByRef ErrString As String) As Boolean
        ' nastavi TLS protokol tak, aby bylo mozno se pripojit na ARES-Web
        If Not ((System.Net.ServicePointManager.SecurityProtocol And System.Net.SecurityProtocolType.Tls12) = System.Net.SecurityProtocolType.Tls12) Then System.Net.ServicePointManager.SecurityProtocol = System.Net.ServicePointManager.SecurityProtocol Or System.Net.SecurityProtocolType.Tls12
        ' Like the Tls12 line above, ORs the flag into the process-wide setting only when it is
        ' missing, keeping protocols already enabled. Every later connection in the process is
        ' affected.
        If Not ((System.Net.ServicePointManager.SecurityProtocol And System.Net.SecurityProtocolType.Tls13) = System.Net.SecurityProtocolType.Tls13) Then System.Net.ServicePointManager.SecurityProtocol = System.Net.ServicePointManager.SecurityProtocol Or System.Net.SecurityProtocolType.Tls13

        Dim _return As Boolean = False
        Dim _WebClient As New WebClient
        Try
            ' Stored before the download, so the properties show the last attempt even when it
            ' fails. Error fields left by an earlier failure are not cleared by a later success.
            Me.mAdress = Adress
            Me.mLocalFileName = LocalFileName
            ' Stahni soubor
            _WebClient.DownloadFile(Adress, LocalFileName)
            _return = True
        Catch ex2 As WebException

            ' ErrString is set only for a WebException, with the same text whatever its cause.
            ' Other exceptions leave the caller's ErrString unchanged and fill only ErrMessage.
            ErrString = "Soubor '" & Adress & "' nebo cesta '" & LocalFileName & "' neexistuje."
            Me.mErrString = ErrString
            Me.mErrMessage = ex2.Message
        Catch ex As Exception
            ' chyba pri stahování souboru nebo pri zapisu na disk
            Me.mErrMessage = ex.Message
        Finally
            ' Runs on every path, so the client is released even after an exception.
            _WebClient.Dispose()
        End Try
        Return _return
    End Function

    Public ReadOnly Property Adress() As String
        Get
            Return Me.mAdress
        End Get
    End Property

    Public ReadOnly Property LocalFileName() As String
        Get
            Return Me.mLocalFileName
        End Get
    End Property
    Public ReadOnly Property ErrString() As String
        Get
            Return Me.mErrString
        End Get
    End Property

    Public ReadOnly Property ErrMessage() As String
        Get
            Return Me.mErrMessage
        End Get
    End Property

    Public ReadOnly Property VersionDll() As String
        Get
            Dim _Verze As String = String.Empty
            Dim _ObjAssembly As System.Reflection.Assembly
            _ObjAssembly = System.Reflection.Assembly.GetExecutingAssembly
            Dim _Version As System.Version = _ObjAssembly.GetName.Version
            _Verze = _Version.Major & "."
            _Verze = _Verze & _Version.Minor & "."
            _Verze = _Verze & _Version.Build & "."
            _Verze = _Verze & _Version.Revision
            _Version = Nothing
            Return _Verze
        End Get
    End Property
End Class
