' Holds the data of one party (a person or an organisation) for COM clients: names, titles,
' identifiers, address and birth data. One Friend constructor fills it from a WsGin ESU detail
' response and gets the integer ID from the connector's IdTransformer, keyed by "subjekt" and the
' ESU id, which can insert a mapping row. The other Friend constructor copies a subset of an
' AthenaSimpleConnector contact and takes the contact's own ID. The public parameterless
' constructor leaves every field at its default so COM can create the object.
Imports System.Runtime.InteropServices

''' <summary>
''' The three GUIDs are the class, interface and event ids that COM clients bind to, so changing
''' them breaks existing registrations.
''' </summary>
<ComClass("9520D4F4-9361-481C-A2F2-9B3338520FDD", "F12E9A7B-AC50-43B2-92CC-FA3E8B1FB23F", "BD11A512-53FD-4150-82E2-FC0F4C0C4929")> _
Public Class Subjekt

    ''' <summary>
    ''' The values are explicit, but an unset _typOsoby holds 0, which is Fyzicka, not Neurceno.
    ''' </summary>
    Public Enum enTypOsoby
        Neurceno = -1
        Fyzicka = 0
        FyzickaOSVC = 1
        Pravnicka = 2
    End Enum

    ''' <summary>
    ''' ID is resolved before anything else is copied, so an empty Idesuhlavni or a database failure
    ''' makes GetId throw and no object is built.
    ''' </summary>
    Friend Sub New(ByVal data As Syvafen.Fenix.SSL.Wrapper.WsGin.DetailEsu.Response.XrgDetailesu, ByVal typOsoby As Subjekt.enTypOsoby, ByVal sslConnector As CGinisConnector)

        Me.TypOsoby = typOsoby

        With data
            Me.ID = sslConnector.IdTransformer.GetId("subjekt", .Idesuhlavni)
            Me.IdEsu = .Idesuhlavni
            Me.Jmeno = .Jmeno
            Me.Prijmeni = .Prijmeni
            ' When no birth date is specified, DatumNarozeni keeps the Date default of 1/1/0001.
            If data.DatumnarozeniSpecified Then Me.DatumNarozeni = .Datumnarozeni.Value
            Me.RodneCislo = .Rodnecislo
            Me.TitulPred = .Titulpred
            Me.TitulZa = .Titulza
            Me.ObchodniJmeno = .Obchodnijmeno

            Me.Dic = .Dic
            Me.Ic = .Ico
            Me.IdDatSchranky = .Iddatschranky

            Me.Ulice = .Ulice
            Me.CastObce = .Castobce
            Me.CisloOrientacni = .Cisloorientacni
            Me.CisloPopisne = .Cislopopisne
            Me.Obec = .Obec
            Me.PSC = .Psc
            Me.PoBox = .Pobox
        End With

    End Sub

    ''' <summary>
    ''' Only names, titles, company, data box id, street, number, city and postal code are copied.
    ''' IdEsu, TypOsoby, birth data, Ic, Dic, CastObce, CisloOrientacni and PoBox keep their
    ''' defaults, so TypOsoby reads Fyzicka.
    ''' </summary>
    Friend Sub New(ByVal Contact As AthenaSimpleConnector.Contact_Item)

        With Contact
            Me.ID = Contact.ID
            Me.Jmeno = Contact.FirstName
            Me.Prijmeni = Contact.LastName
            Me.TitulPred = Contact.Title
            Me.TitulZa = Contact.Suffix
            Me.ObchodniJmeno = Contact.Company
            Me.IdDatSchranky = Contact.IDDataBox

            Me.Ulice = Contact.AddressStreet
            ' The contact has a single house number, and it is stored as CisloPopisne;
            ' CisloOrientacni stays Nothing.
            Me.CisloPopisne = Contact.AddressNumber
            Me.Obec = Contact.AddressCity
            Me.PSC = Contact.AddressPostalCode


        End With

    End Sub

    Public Sub New()

    End Sub

    Private _idesu As String
    ''' <summary>
    ''' Raw ESU identifier; it is set only by the WsGin constructor and is the key that ID was
    ''' derived from.
    ''' </summary>
    <ComVisible(True)> _
    Public Property IdEsu() As String
        Get

            Return _idesu
        End Get
        Set(ByVal value As String)
            _idesu = value
        End Set
    End Property

    Private _id As Integer
    ''' <summary>
    ''' In the WsGin path this is an ssl_gin_id number; in the contact path it is the contact's own
    ''' ID, so values from the two sources come from different numbering.
    ''' </summary>
    <ComVisible(True)> _
    Public Property ID() As Integer
        Get

            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Private _typOsoby As enTypOsoby
    ''' <summary>
    ''' Only the WsGin constructor sets this from its argument; other creation paths leave it at 0
    ''' (Fyzicka).
    ''' </summary>
    <ComVisible(True)> _
    Public Property TypOsoby() As enTypOsoby
        Get

            Return _typOsoby
        End Get
        Set(ByVal value As enTypOsoby)
            _typOsoby = value
        End Set
    End Property

    Private _jmeno As String
    <ComVisible(True)> _
    Public Property Jmeno() As String
        Get

            Return _jmeno
        End Get
        Set(ByVal value As String)
            _jmeno = value
        End Set
    End Property

    Private _prijmeni As String
    <ComVisible(True)> _
    Public Property Prijmeni() As String
        Get

            Return _prijmeni
        End Get
        Set(ByVal value As String)
            _prijmeni = value
        End Set
    End Property

    Private _obchodniJmeno As String
    <ComVisible(True)> _
    Public Property ObchodniJmeno() As String
        Get

            Return _obchodniJmeno
        End Get
        Set(ByVal value As String)
            _obchodniJmeno = value
        End Set
    End Property

    Private _titulPred As String
    <ComVisible(True)> _
    Public Property TitulPred() As String
        Get

            Return _titulPred
        End Get
        Set(ByVal value As String)
            _titulPred = value
        End Set
    End Property

    Private _titulZa As String
    <ComVisible(True)> _
    Public Property TitulZa() As String
        Get

            Return _titulZa
        End Get
        Set(ByVal value As String)
            _titulZa = value
        End Set
    End Property

    Private _ic As String
    <ComVisible(True)> _
    Public Property Ic() As String
        Get

            Return _ic
        End Get
        Set(ByVal value As String)
            _ic = value
        End Set
    End Property

    Private _dic As String
    <ComVisible(True)> _
    Public Property Dic() As String
        Get

            Return _dic
        End Get
        Set(ByVal value As String)
            _dic = value
        End Set
    End Property

    Private _obec As String
    <ComVisible(True)> _
    Public Property Obec() As String
        Get

            Return _obec
        End Get
        Set(ByVal value As String)
            _obec = value
        End Set
    End Property

    Private _psc As String
    <ComVisible(True)> _
    Public Property PSC() As String
        Get

            Return _psc
        End Get
        Set(ByVal value As String)
            _psc = value
        End Set
    End Property

    Private _ulice As String
    <ComVisible(True)> _
    Public Property Ulice() As String
        Get

            Return _ulice
        End Get
        Set(ByVal value As String)
            _ulice = value
        End Set
    End Property

    Private _castObce As String
    ''' <summary>
    ''' Filled only from the WsGin detail; contacts leave it Nothing.
    ''' </summary>
    <ComVisible(True)> _
    Public Property CastObce() As String
        Get

            Return _castObce
        End Get
        Set(ByVal value As String)
            _castObce = value
        End Set
    End Property

    Private _cisloOrientacni As String
    ''' <summary>
    ''' Filled only from the WsGin detail (Cisloorientacni).
    ''' </summary>
    <ComVisible(True)> _
    Public Property CisloOrientacni() As String
        Get

            Return _cisloOrientacni
        End Get
        Set(ByVal value As String)
            _cisloOrientacni = value
        End Set
    End Property

    Private _cisloPopisne As String
    <ComVisible(True)> _
    Public Property CisloPopisne() As String
        Get

            Return _cisloPopisne
        End Get
        Set(ByVal value As String)
            _cisloPopisne = value
        End Set
    End Property

    Private _poBox As String
    ''' <summary>
    ''' Filled only from the WsGin detail; contacts leave it Nothing.
    ''' </summary>
    <ComVisible(True)> _
    Public Property PoBox() As String
        Get

            Return _poBox
        End Get
        Set(ByVal value As String)
            _poBox = value
        End Set
    End Property

    Private _datumNarozeni As Date
    ''' <summary>
    ''' Holds 1/1/0001 when the source gave no date, so clients should treat that value as unknown.
    ''' </summary>
    <ComVisible(True)> _
    Public Property DatumNarozeni() As Date
        Get

            Return _datumNarozeni
        End Get
        Set(ByVal value As Date)
            _datumNarozeni = value
        End Set
    End Property

    Private _rodneCislo As String
    ''' <summary>
    ''' Filled only from the WsGin detail; contacts leave it Nothing.
    ''' </summary>
    <ComVisible(True)> _
    Public Property RodneCislo() As String
        Get

            Return _rodneCislo
        End Get
        Set(ByVal value As String)
            _rodneCislo = value
        End Set
    End Property

    Private _idDatSchranky As String
    ''' <summary>
    ''' Both constructors fill this, from Iddatschranky or from IDDataBox.
    ''' </summary>
    <ComVisible(True)> _
    Public Property IdDatSchranky() As String
        Get

            Return _idDatSchranky
        End Get
        Set(ByVal value As String)
            _idDatSchranky = value
        End Set
    End Property

End Class
