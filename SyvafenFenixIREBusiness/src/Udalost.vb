''' <summary>
''' Představuje historický záznam o aktivitách týkající se obsáhlejší části (mohou, ale nemusí wtéct do zapsání do Fenix Logu).
''' </summary>
Public Class Udalost

#Region " Konstrukce "
    ''' <summary>
    ''' Because this is Friend, instances come only from this assembly, as DejSeznamUdalosti creates
    ''' one per ire_log row. Values are stored unchanged, and ICO is formatted only when read.
    ''' </summary>
    Friend Sub New(Id As Integer, ICO As String, Typ As ETypUdalosti, Uzivatel As String, Pocitac As String, DatumCas As Date, Popis As String)
        _Id = Id
        _ICO = ICO
        _Typ = Typ
        _Uzivatel = Uzivatel
        _Pocitac = Pocitac
        _DatumCas = DatumCas
        _Popis = Popis
    End Sub
#End Region

#Region " Vlastnosti "

    Private _Id As Integer
    Public ReadOnly Property Id() As Integer
        Get
            Return Me._Id
        End Get
    End Property

    Private _ICO As String
    Public ReadOnly Property ICO() As String
        Get
            ' Val reads the leading number and Format pads it to eight digits, so "12345" reads as
            ' "00012345". An empty field stays empty rather than becoming "00000000".
            Return IIf(_ICO = "", "", Format(Val(_ICO), "00000000")).ToString
        End Get
    End Property

    Private _Typ As ETypUdalosti
    ''' <summary>
    ''' Typ aktivity získaný převodem integeru v db.
    ''' </summary>
    Public ReadOnly Property Typ() As ETypUdalosti
        Get
            Return _Typ
        End Get
    End Property

    Private _Uzivatel As String
    Public ReadOnly Property Uzivatel() As String
        Get
            Return _Uzivatel
        End Get
    End Property

    Private _Pocitac As String
    Public ReadOnly Property Pocitac() As String
        Get
            Return _Pocitac
        End Get
    End Property

    Private _DatumCas As Date
    Public ReadOnly Property DatumCas() As Date
        Get
            Return _DatumCas
        End Get
    End Property

    Private _Popis As String
    Public ReadOnly Property Popis() As String
        Get
            Return _Popis
        End Get
    End Property

#End Region

#Region "Enumy"
    ''' <summary>
    ''' Typy událostí
    ''' </summary>
    Public Enum ETypUdalosti
        ''' <summary>
        ''' As the first member, _Všechny is 0, and DejSeznamUdalosti treats Typ 0 as no filter.
        ''' ZapisUdalost stores these ordinal values in the typ column, so members must not be
        ''' reordered.
        ''' </summary>
        _Všechny
        Přihlášení
        Ověření_v_ISIR
        Ověření_plátce_DPH
        Správa_předplatitelů
        Ruční_notifikace
        Automatické_ověřování
        Zjištěn_záznam_v_ISIR
        Konfigurace
    End Enum

#End Region


End Class
