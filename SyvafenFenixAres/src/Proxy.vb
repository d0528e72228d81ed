Imports System.Net
'Implementace new programmers model  
<ComClass(Proxy.ClassId, Proxy.InterfaceId, Proxy.EventsId)> _
Public Class Proxy
    ''' <summary>
    ''' COM clients bind to these GUIDs, so changing any of them breaks callers that are already
    ''' registered.
    ''' </summary>
    Public Const ClassId As String = "AFC99010-4DC7-433b-92C4-0D719DAAAD8E"
    Public Const InterfaceId As String = "CFF4ECE6-6CF7-4ce0-AA58-303E60D6FD2E"
    Public Const EventsId As String = "8E21198D-4751-4dce-9914-1914480E389C"
    Private _Adresa As String = String.Empty
    Private _Login As String = String.Empty
    Private _Password As String = String.Empty
    Private _Domain As String = String.Empty

    ''' <summary>
    ''' Every constructor fills this list, and each WebProxy returned by DejNastavenouProxy gets a
    ''' copy of it. ResetProxy and NastavParametryProxy leave it unchanged.
    ''' </summary>
    Private _BypassArrayList As New ArrayList()

    '*************************************************************
    'Konstruktor nove instance tridy kniznice
    '*************************************************************
    Public Sub New()
        MyBase.New
        Call NaplnBypassArrayList()
    End Sub

    '*************************************************************
    'Konstruktor nove instance tridy inicializovane parametry
    'proxy serveru
    '*************************************************************
    Public Sub New(ByVal Adresa As String, ByVal Login As String, ByVal Password As String, ByVal Domain As String)
        ' This must run first so the bypass list is filled before the parameters are stored.
        Me.New()
        Me._Adresa = Adresa
        Me._Login = Login
        Me._Password = Password
        Me._Domain = Domain
    End Sub

    '*********************************************************
    'Smazani parametru proxy serveru
    '*********************************************************
    Public Sub ResetProxy()
        _Adresa = String.Empty
        _Login = String.Empty
        _Password = String.Empty
        _Domain = String.Empty
    End Sub

    '*********************************************************
    'Nastaveni parametru proxy serveru
    '*********************************************************
    Public Sub NastavParametryProxy(ByVal Adresa As String, ByVal Login As String, ByVal Password As String, ByVal Domain As String)
        _Adresa = Adresa
        _Login = Login
        _Password = Password
        _Domain = Domain
    End Sub

    '*********************************************************
    'vraci adresu proxy serveru
    '*********************************************************
    Public ReadOnly Property Adresa() As String
        Get
            Return Me._Adresa
        End Get
    End Property

    '*********************************************************
    'vraci Login pro proxy server
    '*********************************************************
    Public ReadOnly Property Login() As String
        Get
            Return Me._Login
        End Get
    End Property

    '*********************************************************
    'vraci Password pro proxy server
    '*********************************************************
    Public ReadOnly Property Password() As String
        Get
            Return Me._Password
        End Get
    End Property

    '*********************************************************
    'vraci DOMAIN pro proxy server
    '*********************************************************
    Public ReadOnly Property Domain() As String
        Get
            Return Me._Domain
        End Get
    End Property

    '*********************************************************
    'vycte a naplni parametrý proxy serveru a vrati nastavenou
    'proxy v WebProxy objektu pro managed i unmanaged programy
    '**************************************************************
    Public Function DejNastavenouProxy() As WebProxy

        ' Adresa must hold an absolute URI. The empty value left by the default constructor or by
        ' ResetProxy makes New Uri throw.
        Dim _MyProxy As New WebProxy()

        With _MyProxy
            '1. nastaveni adresy
            .Address = New Uri(Me._Adresa)
            ' AddRange copies the entries, so later changes to _BypassArrayList do not reach a
            ' proxy that was already returned. WebProxy treats each entry as a regular expression.
            .BypassArrayList.AddRange(Me._BypassArrayList)

            '2. nastaveni ocekavaneho loginu
            If Me._Domain = String.Empty Then
                .Credentials = New NetworkCredential(Me._Login, Me._Password)
            Else
                .Credentials = New NetworkCredential(Me._Login, Me._Password, Me._Domain)
            End If

        End With
        Return _MyProxy
    End Function

    '*********************************************************************
    ' vraci URL adresy, pro které je možno proxy přemostit
    '*********************************************************************
    Public Function DejBypassURLList() As String()
        Dim _Urls() As String
        ' An empty list gives an array with one element that is Nothing. Otherwise the array has
        ' Count + 1 slots: with two URLs, index 0 holds the heading and indexes 1 and 2 hold the
        ' URLs.
        If _BypassArrayList.Count = 0 Then
            ReDim _Urls(0) ' 1 prvek, jinak nelze (string vs. string())
        Else
            Dim _Url As String
            ReDim _Urls(_BypassArrayList.Count)
            _Urls(0) = "Seznam URL adres pro přemostění proxy serveru:"
            Dim _I As Integer = 0
            ' Each entry is cast to String. The list only ever receives strings, from
            ' NaplnBypassArrayList.
            For Each _Url In _BypassArrayList
                _I += 1
                _Urls(_I) = _Url
            Next
        End If
        Return _Urls
    End Function

    '***********************************************************************
    ' Naplni polozky ArrayList URL adresati, pro které není nutno smerovat
    ' pozadavek pres proxy server
    '***********************************************************************
    Private Sub NaplnBypassArrayList()

        ' nebude nutne smerovat na Proxy server dotazy na ARES
        _BypassArrayList.Clear()
        ' Clear runs first so that a repeated call does not duplicate the entries.
        _BypassArrayList.Add("http://wwwinfo.mfcr.cz/cgi-bin/ares/xar.cgi")
        _BypassArrayList.Add("http://wwwinfo.mfcr.cz/cgi-bin/ares")
    End Sub

End Class
