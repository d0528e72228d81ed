''' <summary>
''' Reprezentuje soubor v GinIS
''' </summary>
<Microsoft.VisualBasic.ComClass("7227A7C6-BFBA-4F0E-AA7D-78220982040E", "C123D2BA-101F-4EBE-B45F-919127A33406", "1DBC03A5-F54E-4E65-8152-BAE99DC4E323")>
Public Class Soubor

    ''' <summary>
    ''' ID souboru
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> Public Property IdSouboru() As Integer
        Get
            ' The GinIS path sets this to the IdTransformer result for category "soubor", while
            ' the Athena path copies the Athena document ID directly.
            Return _idSouboru
        End Get
        Set(ByVal value As Integer)
            _idSouboru = value
        End Set
    End Property
    Private _idSouboru As Integer

    ''' <summary>
    ''' Datum a cas posledni zmeny
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> Public Property DatumZmenySouboru() As DateTime
        Get
            ' Filled only on the GinIS path; Athena files keep the DateTime default.
            Return _datumZmenySouboru
        End Get
        Set(ByVal value As DateTime)
            _datumZmenySouboru = value
        End Set
    End Property
    Private _datumZmenySouboru As DateTime

    ''' <summary>
    ''' Jmeno souboru
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> Public Property JmenoSouboru() As String
        Get
            ' Filled from Jmenosouboru on the GinIS path and from DisplayName on the Athena path.
            Return _jmenoSouboru
        End Get
        Set(ByVal value As String)
            _jmenoSouboru = value
        End Set
    End Property
    Private _jmenoSouboru As String

    ''' <summary>
    ''' Typ vazby souboru
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> Public Property TypVazbySouboru() As SslConnector.enTypVazbySouboru
        Get
            ' Obraz marks the main document image, Priloha an attachment; naplnSoubory chooses one
            ' of these two.
            Return _typVazbySouboru
        End Get
        Set(ByVal value As SslConnector.enTypVazbySouboru)
            _typVazbySouboru = value
        End Set
    End Property
    Private _typVazbySouboru As SslConnector.enTypVazbySouboru

    ''' <summary>
    ''' Popis souboru
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> Public Property Popis() As String
        Get
            ' Filled from Popissouboru or Popis on the GinIS path and from Obsah on the Athena
            ' path.
            Return _popis
        End Get
        Set(ByVal value As String)
            _popis = value
        End Set
    End Property
    Private _popis As String

    ''' <summary>
    ''' Leaves all properties at their defaults until the caller sets them.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
