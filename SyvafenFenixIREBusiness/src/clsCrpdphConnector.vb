' Checks a Dic value against the rozhraniCRPDPH web service and copies the answer into local
' classes. OverPlatceDph strips an optional CZ prefix and calls getStatusNespolehlivyPlatce. It
' returns a StavOvereni holding the service's status code and text, or -1 after any exception.
' When the service returns a record, the same method fills the caller's PlatceDphInfo.
' NaplnZverejneneUctyPlatce then turns the record's zverejneneUcty into ZverejnenyUcetPlatce
' items. IsirWsCuzkParams is a separate holder of nullable values with no logic of its own.
Imports Microsoft.VisualBasic
Imports System.Linq
Public Class CRPDPHConnector
    ''' <summary>
    ''' StavOvereniKod is -1 on failure, otherwise the service's statusCode. InfoOPlatci is written
    ''' only when a record came back, so callers should check the status before relying on it.
    ''' </summary>
    Public Shared Function OverPlatceDph(ByVal Dic As String, ByRef InfoOPlatci As PlatceDphInfo) As StavOvereni
        ' One-element arrays for the list-based service call; only index 0 is used.
        Dim pole(0) As String
        Dim pole2(0) As WsCrpDph.InformaceOPlatciType
        Dim ret As WsCrpDph.StatusType
        Dim Stav As New StavOvereni
        ' Removes a leading CZ, so CZ12345678 is sent as 12345678. A Nothing Dic throws here,
        ' before the Try.
        If Dic.StartsWith("CZ") Then Dic = Dic.Remove(0, 2)
        pole(0) = Dic
        ' Starts at -1 so that the status reads as a failure until the call succeeds.
        Stav.StavOvereniKod = -1
        Dim CrpDphInfo As New WsCrpDph.rozhraniCRPDPH
        Try
            CrpDphInfo.Url = My.MySettings.Default.Syvafen_Fenix_IRE_Business_WsCrpDph_rozhraniCRPDPH
            ' The setting is in seconds and Timeout expects milliseconds, so 30 becomes 30000.
            CrpDphInfo.Timeout = Nastaveni.Globalni.WsIsirSendTimeout * 1000
            ' pole2 is read after this call to get the record, if any.
            ret = CrpDphInfo.getStatusNespolehlivyPlatce(pole, pole2)
            Stav.DatumOdpovedi = ret.odpovedGenerovana
            Stav.StavOvereniKod = ret.statusCode
            Stav.StavOvereniText = ret.statusText
        Catch ex As Exception
            ' Shows a modal message box with the exception text, so this path blocks until the
            ' user closes it. The caller also gets code -1 and a fixed text.
            MsgBox("Při volání webové služby pro ověření spolehlivosti plátce DPH nastala chyba: " & _
            vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical, "CHYBA")
            Stav.StavOvereniText = "Chyba při volání webové služby pro ověření spolehlivosti plátce DPH. Spolehlivost plátce DPH se nepodařilo ověřit."
            Stav.StavOvereniKod = -1
            ' The Finally block still runs before this Return, so the client is disposed on both
            ' paths.
            Return Stav
        Finally
            CrpDphInfo.Dispose()
        End Try
        ' With no record at index 0, InfoOPlatci stays as the caller passed it and only Stav
        ' carries the result.
        If Not pole2(0) Is Nothing Then
            With InfoOPlatci
                .Dic = pole2(0).dic
                ' Converted implicitly by underlying value into ENespolehlivyPlatce, so reordering
                ' that enum changes the mapping. The text on the next line is the member name from
                ' the service's own enum.
                .NespolehlivyPlatceStav = pole2(0).nespolehlivyPlatce
                .NespolehlivyPlatceText = pole2(0).nespolehlivyPlatce.ToString
                ' The date is copied only when the service marks it as present. Otherwise the flag
                ' is False and DatumZverejneniNespolehlivosti keeps its earlier value.
                If pole2(0).datumZverejneniNespolehlivostiSpecified Then
                    .DatumZverejneniNespolehlivosti = pole2(0).datumZverejneniNespolehlivosti
                    .DatumZverejneniNespolehlivostiSpecifikovano = True
                Else
                    .DatumZverejneniNespolehlivostiSpecifikovano = False
                End If
                .CisloFinanacnihoUradu = pole2(0).cisloFu
                'naplneni zverejnenych uctu
                .NaplnZverejneneUctyPlatce(pole2(0))
            End With
        End If
        Return Stav
    End Function
End Class
''' <summary>
''' Holds the details copied from one service record. ZverejneneUcty and PocetZverejnenychUctu are
''' filled together by NaplnZverejneneUctyPlatce.
''' </summary>
Public Class PlatceDphInfo
    Private _Dic As String

    Private _DatumZverejneniNespolehlivosti As Date

    Private _DatumZverejneniNespolehlivostiSpecifikovano As Boolean

    Private _NespolehlivyPlatceText As String

    Private _CisloFinanacnihoUradu As String

    ''' <summary>
    ''' Number of filled slots in _ZverejneneUcty. The array can be longer than this, so loops
    ''' should stop at this count.
    ''' </summary>
    Private _PocetZverejnenychUctu As Integer
    Private _ZverejneneUcty() As ZverejnenyUcetPlatce
    Private _NespolehlivyPlatceStav As PlatceDphInfo.ENespolehlivyPlatce


    Public Property Dic() As String
        Get
            Return Me._Dic
        End Get
        Set(value As String)
            Me._Dic = value
        End Set
    End Property

    Public Property DatumZverejneniNespolehlivosti() As Date
        Get
            Return Me._DatumZverejneniNespolehlivosti
        End Get
        Set(value As Date)
            Me._DatumZverejneniNespolehlivosti = value
        End Set
    End Property

    Public Property DatumZverejneniNespolehlivostiSpecifikovano() As Boolean
        Get
            Return Me._DatumZverejneniNespolehlivostiSpecifikovano
        End Get
        Set(value As Boolean)
            Me._DatumZverejneniNespolehlivostiSpecifikovano = value
        End Set
    End Property

    Public Property CisloFinanacnihoUradu() As String
        Get
            Return Me._CisloFinanacnihoUradu
        End Get
        Set(value As String)
            Me._CisloFinanacnihoUradu = value
        End Set
    End Property

    Public Property NespolehlivyPlatceText() As String
        Get
            Return Me._NespolehlivyPlatceText
        End Get
        Set(value As String)
            Me._NespolehlivyPlatceText = value
        End Set
    End Property
    Public Property NespolehlivyPlatceStav() As PlatceDphInfo.ENespolehlivyPlatce
        Get
            Return Me._NespolehlivyPlatceStav
        End Get
        Set(value As PlatceDphInfo.ENespolehlivyPlatce)
            Me._NespolehlivyPlatceStav = value
        End Set
    End Property

    Public Property ZverejneneUcty() As ZverejnenyUcetPlatce()
        Get
            Return Me._ZverejneneUcty
        End Get
        Set(value As ZverejnenyUcetPlatce())
            Me._ZverejneneUcty = value
        End Set
    End Property
    Public Property PocetZverejnenychUctu() As Integer
        Get
            Return Me._PocetZverejnenychUctu
        End Get
        Set(value As Integer)
            Me._PocetZverejnenychUctu = value
        End Set
    End Property
    ''' <summary>
    ''' Members take the values 0 to 3 in this order, and OverPlatceDph converts service values into
    ''' them by number.
    ''' </summary>
    Public Enum ENespolehlivyPlatce

        NE
        ANO
        NENALEZEN
        NEOVĚŘENO
    End Enum

    ''' <summary>
    ''' Rebuilds _ZverejneneUcty from the record, keeping only accounts whose end date has not
    ''' passed. When zverejneneUcty is Nothing, both fields keep their previous contents.
    ''' </summary>
    Public Function NaplnZverejneneUctyPlatce(InformaceOPlatci As WsCrpDph.InformaceOPlatciType) As Boolean
        Dim ii As Integer = 0
        If Not InformaceOPlatci.zverejneneUcty Is Nothing Then
            ' Sized to all accounts before filtering. With 3 accounts, one of them ended, slots 0
            ' and 1 are filled, slot 2 stays Nothing, and the count is 2.
            ReDim _ZverejneneUcty(InformaceOPlatci.zverejneneUcty.Count - 1)
            _PocetZverejnenychUctu = 0
            For Each ucet In InformaceOPlatci.zverejneneUcty
                ' Keeps an account with no end date or with an end date after today, so an end
                ' date equal to today drops it. Or and And evaluate both sides here.
                If Not ucet.datumZverejneniUkonceniSpecified Or (ucet.datumZverejneniUkonceniSpecified And ucet.datumZverejneniUkonceni > Today) Then
                    _ZverejneneUcty(ii) = New ZverejnenyUcetPlatce
                    Dim Cislo As String
                    ' Anything that is not StandardniUcetType is cast to NestandardniUcetType,
                    ' which throws InvalidCastException for any third type.
                    If TypeOf ucet.Item Is WsCrpDph.StandardniUcetType Then
                        Dim StandardUcet As WsCrpDph.StandardniUcetType = ucet.Item
                        ' In VB both an empty and a Nothing prefix equal "". With prefix 19 and
                        ' number 123456 the result is 19-123456.
                        If StandardUcet.predcisli = "" Then ' protoze zadne predcisli nemam - jen cislo
                            Cislo = StandardUcet.cislo
                        Else
                            Cislo = StandardUcet.predcisli & "-" & StandardUcet.cislo
                        End If
                        _ZverejneneUcty(ii).CisloUctu = Cislo
                        _ZverejneneUcty(ii).KodBanky = StandardUcet.kodBanky
                        _ZverejneneUcty(ii).TypUctu = ZverejnenyUcetPlatce.ETypUctu.Standardni
                    Else
                        ' Nonstandard accounts carry only a number, so KodBanky is an empty string
                        ' rather than Nothing.
                        Dim NestandardUcet As WsCrpDph.NestandardniUcetType = ucet.Item
                        Cislo = NestandardUcet.cislo
                        _ZverejneneUcty(ii).CisloUctu = Cislo
                        _ZverejneneUcty(ii).KodBanky = "" ' nestandardni ucty nemaji zadne kody
                        _ZverejneneUcty(ii).TypUctu = ZverejnenyUcetPlatce.ETypUctu.Nestandardni
                    End If
                    _ZverejneneUcty(ii).DatumZverejneni = ucet.datumZverejneni
                    ii = ii + 1
                    ' The count starts at 0 and rises only for accounts that pass the filter.
                    _PocetZverejnenychUctu = ii
                End If
            Next
        End If
    End Function

End Class
''' <summary>
''' Result of OverPlatceDph. After a failure StavOvereniKod is -1 and DatumOdpovedi keeps its
''' default.
''' </summary>
Public Class StavOvereni
    Private _DatumOdpovedi As Date
    Private _StavOvereniKod As Integer
    Private _StavOvereniText As String

    Public Property DatumOdpovedi() As Date
        Get
            Return Me._DatumOdpovedi
        End Get
        Set(value As Date)
            Me._DatumOdpovedi = value
        End Set
    End Property

    Public Property StavOvereniKod() As Integer
        Get
            Return Me._StavOvereniKod
        End Get
        Set(value As Integer)
            Me._StavOvereniKod = value
        End Set
    End Property

    Public Property StavOvereniText() As String
        Get
            Return Me._StavOvereniText
        End Get
        Set(value As String)
            Me._StavOvereniText = value
        End Set
    End Property
End Class
Public Class ZverejnenyUcetPlatce
    Private _CisloUctu As String
    Private _KodBanky As String
    Private _DatumZverejneni As Date
    Private _DatumZverejneniUkonceni As Date
    ''' <summary>
    ''' Defaults to Standardni (0) unless set, including after the three-argument constructor.
    ''' </summary>
    Private _TypUctu As ZverejnenyUcetPlatce.ETypUctu

    Public Sub New()
        ' prazdny konstruktor pro moznost serializace tridy
    End Sub
    ''' <summary>
    ''' Sets only the number, bank code and date; DatumZverejneniUkonceni and TypUctu keep their
    ''' defaults.
    ''' </summary>
    Public Sub New(ByVal cisloUctu As String, ByVal kodBanky As String, ByVal datumZverejneni As Date)
        _CisloUctu = cisloUctu
        _KodBanky = kodBanky
        _DatumZverejneni = datumZverejneni
    End Sub

    Public Property CisloUctu() As String
        Get
            Return Me._CisloUctu
        End Get
        Set(value As String)
            Me._CisloUctu = value
        End Set
    End Property

    Public Property KodBanky() As String
        Get
            Return Me._KodBanky
        End Get
        Set(value As String)
            Me._KodBanky = value
        End Set
    End Property

    Public Property DatumZverejneni() As Date
        Get
            Return Me._DatumZverejneni
        End Get
        Set(ByVal value As Date)
            Me._DatumZverejneni = value
        End Set
    End Property
    Public Property DatumZverejneniUkonceni() As Date
        Get
            Return Me._DatumZverejneniUkonceni
        End Get
        Set(ByVal value As Date)
            Me._DatumZverejneniUkonceni = value
        End Set
    End Property
    Public Property TypUctu() As ZverejnenyUcetPlatce.ETypUctu
        Get
            Return Me._TypUctu
        End Get
        Set(value As ZverejnenyUcetPlatce.ETypUctu)
            Me._TypUctu = value
        End Set
    End Property
    Public Enum ETypUctu
        Standardni
        Nestandardni
    End Enum
End Class
Public Class IsirWsCuzkParams

    Private _Ic As String
    Private _RodneCislo As String
    Private _DruhVec As String
    Private _BcVec As Global.System.Nullable(Of Integer)
    Private _Rocnik As Global.System.Nullable(Of Integer)
    Private _NazevOsoby As String
    Private _Jmeno As String
    Private _DatumNarozeni As Global.System.Nullable(Of DateTime)
    Private _MaxPocetVysledku As Global.System.Nullable(Of Integer)
    ''' <summary>
    ''' The only field with a starting value: FiltrAktualniRizeni starts as False, while the other
    ''' nullable fields and the strings start as Nothing.
    ''' </summary>
    Private _FiltrAktualniRizeni As Global.System.Nullable(Of Boolean) = False
    Private _VyhledatPresnouShoduJmen As Global.System.Nullable(Of Boolean)
    Private _VyhledatBezDiakritiky As Global.System.Nullable(Of Boolean)
    Private _MaxRelevanceVysledku As Global.System.Nullable(Of Integer)

    Public Property Ic() As String
        Get
            Return Me._Ic
        End Get
        Set(value As String)
            Me._Ic = value
        End Set
    End Property

    Public Property RodneCislo() As String
        Get
            Return Me._RodneCislo
        End Get
        Set(value As String)
            Me._RodneCislo = value
        End Set
    End Property

    Public Property DruhVec() As String
        Get
            Return Me._DruhVec
        End Get
        Set(value As String)
            Me._DruhVec = value
        End Set
    End Property

    Public Property BcVec() As Global.System.Nullable(Of Integer)
        Get
            Return Me._BcVec
        End Get
        Set(value As Global.System.Nullable(Of Integer))
            Me._BcVec = value
        End Set
    End Property

    Public Property Rocnik() As Global.System.Nullable(Of Integer)
        Get
            Return Me._Rocnik
        End Get
        Set(value As Global.System.Nullable(Of Integer))
            Me._Rocnik = value
        End Set
    End Property

    Public Property NazevOsoby() As String
        Get
            Return Me._NazevOsoby
        End Get
        Set(value As String)
            Me._NazevOsoby = value
        End Set
    End Property

    Public Property Jmeno() As String
        Get
            Return Me._Jmeno
        End Get
        Set(value As String)
            Me._Jmeno = value
        End Set
    End Property

    Public Property DatumNarozeni() As Global.System.Nullable(Of DateTime)
        Get
            Return Me._DatumNarozeni
        End Get
        Set(value As Global.System.Nullable(Of DateTime))
            Me._DatumNarozeni = value
        End Set
    End Property

    Public Property MaxPocetVysledku() As Global.System.Nullable(Of Integer)
        Get
            Return Me._MaxPocetVysledku
        End Get
        Set(value As Global.System.Nullable(Of Integer))
            Me._MaxPocetVysledku = value
        End Set
    End Property

    Public Property FiltrAktualniRizeni() As Global.System.Nullable(Of Boolean)
        Get
            Return Me._FiltrAktualniRizeni
        End Get
        Set(value As Global.System.Nullable(Of Boolean))
            Me._FiltrAktualniRizeni = value
        End Set
    End Property

    Public Property VyhledatPresnouShoduJmen() As Global.System.Nullable(Of Boolean)
        Get
            Return Me._VyhledatPresnouShoduJmen
        End Get
        Set(value As Global.System.Nullable(Of Boolean))
            Me._VyhledatPresnouShoduJmen = value
        End Set
    End Property

    Public Property VyhledatBezDiakritiky() As Global.System.Nullable(Of Boolean)
        Get
            Return Me._VyhledatBezDiakritiky
        End Get
        Set(value As Global.System.Nullable(Of Boolean))
            Me._VyhledatBezDiakritiky = value
        End Set
    End Property

    Public Property MaxRelevanceVysledku() As Global.System.Nullable(Of Integer)
        Get
            Return Me._MaxRelevanceVysledku
        End Get
        Set(value As Global.System.Nullable(Of Integer))
            Me._MaxRelevanceVysledku = value
        End Set
    End Property
End Class
