' Represents a bank account exposed to COM, with trimmed string fields and "Ano"/"Ne" text views
' of the active and foreign flags. It can be built from explicit values or loaded from the
' database. The HEG-link constructor maps an external connection id to an account id and then
' calls NaplnSeDleIdFx, which fills the fields from kdd_ucet. Both database paths open their own
' OleDb connection from ConnectionKeeper, so its connection string must be set beforehand.
Imports Syvafen.Fenix.SpolecneKlient

''' <summary>
''' The three GUIDs fix the COM class, interface and events identities; changing them breaks clients
''' registered against them.
''' </summary>
<ComClass(BankovniUcet.ClassId, BankovniUcet.InterfaceId, BankovniUcet.EventsId)> _
Public Class BankovniUcet

    ' Version for this class.
    Public Const ClassId As String = "f6c272a4-8485-491d-83f9-49c86b99dae7"
    Public Const InterfaceId As String = "34c674f8-a9e5-47ec-8817-9c1cf1e110d8"
    Public Const EventsId As String = "f40542ac-56cc-41bc-8bf1-61bd843d8d60"

#Region "Promenne"
    Private _IdUctu As Integer
    Private _CisloUctu As String = ""
    Private _IBAN As String = ""
    Private _KodBanky As String = ""
    Private _KodMenyUctu As String = ""
    Private _UcetAktivni As Boolean = True
    Private _UcetJeZahranicni As Boolean = False
    ''' <summary>
    ''' Unlike the other strings, BIC has no initializer, so it is Nothing after the parameterless
    ''' constructor.
    ''' </summary>
    Private _BIC As String
    Private _SpecSymbol As String = ""

#End Region

#Region "Public Vlastnosti"

    ''' <summary>
    ''' The public parameterless constructor is needed for COM creation; every field keeps its
    ''' declared default.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Friend Sub New(ByVal IdUctu As Integer, ByVal CisloUctu As String, ByVal IBAN As String, ByVal KodBanky As String, ByVal KodMenyUctu As String, _
        Optional ByVal UcetAktivni As Boolean = True, Optional ByVal UcetJeZahranicni As Boolean = False, Optional ByVal BIC As String = "", Optional ByVal SpecSymbol As String = "")
        _IdUctu = IdUctu
        _CisloUctu = Trim(CisloUctu)
        _IBAN = Trim(IBAN)
        ' The bank code is converted to an integer and padded to four digits, e.g. "800" becomes
        ' "0800". A non-numeric or empty code makes CInt throw. SpecSymbol, unlike the other
        ' strings, is stored untrimmed.
        _KodBanky = Format(CInt(KodBanky), "0000")
        _KodMenyUctu = Trim(KodMenyUctu)
        _UcetAktivni = UcetAktivni
        _UcetJeZahranicni = UcetJeZahranicni
        _BIC = Trim(BIC)
        _SpecSymbol = SpecSymbol
    End Sub

    ''' <summary>
    ''' Looks up the Fenix account id linked to the given HEG bank connection. When the result is 0
    ''' or less, the object stays at its defaults.
    ''' </summary>
    Friend Sub New(ByVal IdBankovniSpojeniHeg As Integer)
        Using conn As New OleDbConnection(ConnectionKeeper.ConnString)
            conn.Open()
            Dim cmd As String = "SELECT id_ucet FROM heg_bankovni_spojeni WHERE bankovni_spojeni_ext = ?"
            ' Query and fill errors are rethrown as a generic exception that carries the original
            ' text; a failure to open the connection above is not wrapped.
            Try
                Using mysqlModeCmd As New OleDbCommand(cmd, conn)
                    mysqlModeCmd.Parameters.Add(New OleDbParameter("bankovni_spojeni_ext", OleDbType.Integer)).Value = IdBankovniSpojeniHeg
                    Dim idUcet As Integer = DbVal.ToInt(mysqlModeCmd.ExecuteScalar)
                    If idUcet > 0 Then
                        NaplnSeDleIdFx(idUcet)
                    End If
                End Using
            Catch ex As Exception
                Throw New Exception("Nezdařilo se získat bankovní spojení" & vbCrLf & ex.ToString)
            End Try
        End Using
    End Sub

    Public ReadOnly Property IdUctu() As Integer
        Get
            Return _IdUctu
        End Get
    End Property

    Public Property CisloUctu() As String
        Get
            Return _CisloUctu
        End Get
        Set(ByVal Value As String)
            _CisloUctu = Value
        End Set
    End Property

    Public Property IBAN() As String
        Get
            Return _IBAN
        End Get
        Set(ByVal Value As String)
            _IBAN = Value
        End Set
    End Property

    Public Property KodBanky() As String
        Get
            Return _KodBanky
        End Get
        Set(ByVal Value As String)
            _KodBanky = Value
        End Set
    End Property

    Public Property KodMenyUctu() As String
        Get
            Return _KodMenyUctu
        End Get
        Set(ByVal Value As String)
            _KodMenyUctu = Value
        End Set
    End Property

    Public Property UcetAktivni() As Boolean
        Get
            Return _UcetAktivni
        End Get
        Set(ByVal Value As Boolean)
            _UcetAktivni = Value
        End Set
    End Property

    Public ReadOnly Property JeAktivniStr() As String
        Get
            ' Returns "Ano" when the account is active and "Ne" otherwise.
            Return IIf(_UcetAktivni, "Ano", "Ne").ToString
        End Get
    End Property

    Public Property UcetJeZahranicni() As Boolean
        Get
            Return _UcetJeZahranicni
        End Get
        Set(ByVal Value As Boolean)
            _UcetJeZahranicni = Value
        End Set
    End Property

    Public ReadOnly Property JeZahranicniStr() As String
        Get
            Return IIf(_UcetJeZahranicni, "Ano", "Ne").ToString
        End Get
    End Property

    Public Property BIC() As String
        Get
            Return _BIC
        End Get
        Set(ByVal Value As String)
            _BIC = Value
        End Set
    End Property

    Public Property SpecSymbol() As String
        Get
            Return _SpecSymbol
        End Get
        Set(ByVal Value As String)
            _SpecSymbol = Value
        End Set
    End Property

    ''' <summary>
    ''' Metoda naplni udaje objektu z Fenixu
    ''' </summary>
    ''' <param name="IdUcet"></param>
    ''' <remarks></remarks>
    Friend Sub NaplnSeDleIdFx(ByVal IdUcet As Integer)
        Using conn As New OleDbConnection(SpolecneKlient.ConnectionKeeper.ConnString)
            conn.Open()
            ' Column 1 is a constant and is never read. ucet_d goes to CisloUctu and
            ' ucet_zahranici goes to IBAN.
            Dim cmdString As String = "SELECT ucet,1, bic, ucet_d, ucet_zahranici, kod_ban, stav, typ_uctu, spec_sym FROM kdd_ucet u WHERE ucet=?"
            Using cmd As New OleDbCommand(cmdString, conn)
                cmd.Parameters.Add(New OleDbParameter("ucet", OleDbType.Integer)).Value = IdUcet
                Using Reader As OleDbDataReader = cmd.ExecuteReader
                    With Reader
                        ' If several rows match, the last one wins; if none match, the fields are
                        ' left unchanged.
                        While .Read()
                            'obecne udaje
                            _IdUctu = DbVal.ToInt(Reader(0))
                            _BIC = DbVal.ToStr(Reader(2))
                            _CisloUctu = DbVal.ToStr(Reader(3))
                            _IBAN = DbVal.ToStr(Reader(4))
                            ' The bank code is kept as stored, without the four-digit padding of
                            ' the value constructor, and the currency code is cleared.
                            _KodBanky = DbVal.ToStr(Reader(5))
                            _KodMenyUctu = ""
                            ' A stav of 1 means active and a typ_uctu of 2 means foreign; any
                            ' other value gives False.
                            _UcetAktivni = IIf(DbVal.ToInt(Reader(6)) = 1, True, False)
                            _UcetJeZahranicni = IIf(DbVal.ToInt(Reader(7)) = 2, True, False)
                            ' A zero special symbol becomes an empty string, otherwise its integer
                            ' text, e.g. 308 gives "308".
                            _SpecSymbol = IIf(DbVal.ToInt(Reader(8)) = 0, "", DbVal.ToInt(Reader(8))).ToString
                        End While
                    End With
                End Using
            End Using
        End Using
    End Sub

#End Region

End Class
