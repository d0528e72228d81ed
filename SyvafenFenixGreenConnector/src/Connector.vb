Imports System.Globalization
Imports System.IO

''' <summary>
''' Synchronizace Fenix (ekonomické subjekty, typy pohledávek, pohledávky OcPlatba) s Helios Green
''' (organizace, knihy předpisů, předpisy, platební kalendáře, zálohy). Každý krok zapisuje do logu
''' v databázi Fenix (heg_log) a do denního souboru yyyy-MM-dd_Synchro.log vedle programu.
''' </summary>
Public Class Connector
    Public Const KEY_FX_SERVER As String = "FxServer"
    Public Const KEY_FX_DB As String = "FxDatabase"
    Public Const KEY_FX_LOGIN As String = "FxLogin"
    Public Const KEY_FX_PWD As String = "FxPwd"
    Public Const SUB_KEY As String = "Fenix2Green"
    Public Const KEY_USE_HEG As String = "HEG_UseGreen"

    ''' <summary>
    ''' `_conStr` feeds every query helper, and `_app` and `_user` are written into every log row by
    ''' `Zapis`.
    ''' </summary>
    Private _conStr As String = "", _app As String = "", _user As String = ""
    ''' <summary>
    ''' While empty, the log goes to a daily file. Once one of the `Aktualiz…` methods sets it, that
    ''' path is kept for all later calls on this instance.
    ''' </summary>
    Private _logFile As String = ""

    ''' <summary>
    ''' `True` only when the remote system is in use and its connection has been verified. `Over`
    ''' requires it before any synchronization.
    ''' </summary>
    Public ReadOnly Property Initialized As Boolean
    Public ReadOnly Property FenixReady As Boolean
    Public ReadOnly Property FxServer As String = ""
    Public ReadOnly Property FxDatabase As String = ""
    Public ReadOnly Property HegConnection As HegConnection

    Public Sub New(ByVal conStr As String, ByVal app As String, ByVal user As String)
        ' Verifies without showing messages, so the outcome is visible only through `Initialized`
        ' and `FenixReady`.
        InitializeAndVerifyConnections(conStr, app, user, False)
    End Sub

    ''' <summary>
    ''' Ověří spojení na Fenix, načte z něj nastavení Green a ověří i to (jen když se Green používá).
    ''' </summary>
    Public Function InitializeAndVerifyConnections(ByVal conStr As String, ByVal app As String, ByVal user As String, ByVal showMsg As Boolean) As Boolean
        _conStr = conStr : _app = app : _user = user
        ' The flag is reset first, so a failed re-initialization leaves the instance unusable
        ' until a later one succeeds.
        _Initialized = False
        Dim errMsg As String = ""
        ' An empty connection string fails here without being verified.
        _FenixReady = Not String.IsNullOrEmpty(conStr) AndAlso SpojeniDb.VerifyConnString(conStr, errMsg, showMsg)
        If Not _FenixReady Then Return False
        ConnectionKeeper.SetConnStringIfEmpty(conStr, SpojeniDb.ESupportedProviders.SQLOLEDB)
        Dim b As New Common.DbConnectionStringBuilder With {.ConnectionString = conStr}
        ' Server and database are read from the standard keys and stay empty when those keys are
        ' missing.
        _FxServer = If(b.ContainsKey("Data Source"), b("Data Source").ToString(), "")
        _FxDatabase = If(b.ContainsKey("Initial Catalog"), b("Initial Catalog").ToString(), "")
        _HegConnection = New HegConnection()
        _HegConnection.LoadSavedSettings(conStr)
        ' Even with a working local connection, `Initialized` stays `False` when the remote system
        ' is not in use. The message below appears only for a system that is in use but
        ' unreachable.
        _Initialized = _HegConnection.UseGreen AndAlso _HegConnection.VerifyHeGConnect(errMsg)
        If Not _Initialized AndAlso _HegConnection.UseGreen AndAlso showMsg Then
            MsgBox("Nepodařilo se připojit k Helios Green:" & vbCrLf & errMsg, MsgBoxStyle.Exclamation, "Pozor")
        End If
        Return _Initialized
    End Function

#Region "Synchronizace"

    ''' <summary>
    ''' Vzájemná synchronizace: organizace založené v Green do Fenix (podle IČO k existujícímu subjektu,
    ''' jinak nový), pak nepřenesené subjekty do Green, úhrady předpisů z Green do pohledávek Fenix.
    ''' </summary>
    Public Sub Synchronize(ByVal frm As frmProgress)
        ' Organizations are taken over first, so subjects matched or created here already have
        ' `cislo_org_heg` set. The `IS NULL` transfer afterwards then does not send them back.
        Over()
        Zapis("Synchronizace ekonomických subjektů a organizací - začátek")
        For Each org As XElement In _HegConnection.Volej("Organizace").Elements("Zaznam")
            Dim c As Integer = Cislo(org)
            ' Organizations already linked to a subject are skipped.
            If CInt(Skalar("SELECT COUNT(*) FROM eksub WHERE cislo_org_heg = ?", c)) > 0 Then Continue For
            ' Links by ICO only to subjects that are not linked yet. Every such subject with that
            ' ICO receives the link, and any affected row ends this organization's handling.
            If Pole(org, "ICO") <> "" AndAlso Proved("UPDATE eksub SET cislo_org_heg = ? WHERE ico = ? AND cislo_org_heg IS NULL", c, CDec(Pole(org, "ICO"))) > 0 Then
                Zapis("Organizace " & c & " (IČO " & Pole(org, "ICO") & ") přiřazena k ekonomickému subjektu")
                Continue For
            End If
            ' With no match, a new subject is inserted under the next free id. An empty ICO is
            ' stored as NULL.
            Dim id As Long = DalsiId("eksub", "id_eksub")
            Proved("INSERT INTO eksub (id_eksub, ico, nazev, ulice, obec, psc, cislo_org_heg) VALUES (?, ?, ?, ?, ?, ?, ?)",
                   id, If(Pole(org, "ICO") = "", CObj(DBNull.Value), CDec(Pole(org, "ICO"))), Pole(org, "Nazev"), Pole(org, "Ulice"), Pole(org, "Obec"), Pole(org, "PSC"), c)
            Zapis("Organizace " & c & " " & Pole(org, "Nazev") & " založena ve Fenix jako ekonomický subjekt " & id)
        Next
        PrenesEksuby("cislo_org_heg IS NULL", frm)
        Dim n As Integer = 0
        For Each p As XElement In _HegConnection.Volej("Predpis").Elements("Zaznam")
            ' Records without a paid amount are skipped. For the rest, `zuctovano` becomes 1 when
            ' the paid amount reaches the total. For a total of 1000, paying 1000 gives 1 and
            ' paying 999.99 gives 0. `n` counts updated rows, not records read.
            If Pole(p, "Uhrazeno") = "" Then Continue For
            Dim uhr As Decimal = Castka(p, "Uhrazeno")
            n += Proved("UPDATE oc_platba SET uhrazeno = ?, zuctovano = CASE WHEN ? >= castka THEN 1 ELSE 0 END WHERE cislo_predpisu_heg = ?", uhr, uhr, Cislo(p))
        Next
        Zapis("Úhrady převzaty z Green u " & n & " pohledávek")
        Zapis("Synchronizace ekonomických subjektů a organizací - konec")
    End Sub

    Public Sub PrenestNepreneseneEksubDoHeg()
        Over()
        ' Uses the same selection as the second step of `Synchronize`, but without a progress
        ' window.
        Zapis("Prvotní přenos ekonomických subjektů do Green: přeneseno " & PrenesEksuby("cislo_org_heg IS NULL", Nothing))
    End Sub

    ''' <summary>
    ''' Všechny pohledávky se zůstatkem do předpisů Green (nové založí, přenesené opraví).
    ''' </summary>
    Public Sub SynchronizePohledavek(ByVal frm As frmProgress)
        Over()
        ' Only receivables with an open balance are sent. Those that already have a record number
        ' are sent with it in the `Cislo` attribute, and the others are sent without one.
        Zapis("Celková synchronizace pohledávek do Green: přeneseno " & PrenesPredpisy("p.castka > p.uhrazeno", frm))
    End Sub

    ''' <summary>
    ''' Předpisy z Vymáhání Green, které Fenix ještě nemá, založí jako pohledávky; jména a adresy
    ''' subjektů převezme z organizací Green.
    ''' </summary>
    Public Sub SynchronizePredpisuVyp(ByVal frm As frmProgress)
        Over()
        Dim n As Integer = 0
        For Each org As XElement In _HegConnection.Volej("Organizace").Elements("Zaznam")
            ' Name and address are overwritten only on subjects linked to that organization, and
            ' `n` counts the rows changed.
            n += Proved("UPDATE eksub SET nazev = ?, ulice = ?, obec = ?, psc = ? WHERE cislo_org_heg = ?",
                        Pole(org, "Nazev"), Pole(org, "Ulice"), Pole(org, "Obec"), Pole(org, "PSC"), Cislo(org))
        Next
        Zapis("Osobní údaje aktualizovány u " & n & " ekonomických subjektů")
        Dim predpisy As List(Of XElement) = _HegConnection.Volej("Predpis", Nothing, "?Vymahani=1").Elements("Zaznam").ToList()
        n = 0
        For Each p As XElement In predpisy
            n += 1
            Prubeh(frm, "Předpisy z Vymáhání", Pole(p, "Castka"), n, predpisy.Count)
            ' Records the local database already has are skipped. `Skalar` returns `Nothing` both
            ' for a missing row and for NULL, so the check below covers both cases.
            If CInt(Skalar("SELECT COUNT(*) FROM oc_platba WHERE cislo_predpisu_heg = ?", Cislo(p))) > 0 Then Continue For
            Dim eksub As Object = Skalar("SELECT id_eksub FROM eksub WHERE cislo_org_heg = ?", CInt(Pole(p, "Organizace")))
            Dim typ As Object = Skalar("SELECT id_typ FROM oc_typ_pohl WHERE cislo_knihy_heg = ?", CInt(Pole(p, "Kniha")))
            If eksub Is Nothing OrElse typ Is Nothing Then
                Zapis("Předpis " & Cislo(p) & ": organizace " & Pole(p, "Organizace") & " nebo kniha " & Pole(p, "Kniha") & " nemá protějšek ve Fenix")
                Continue For
            End If
            ' The new local id is sent back in `VS` under the record's own number. This puts the
            ' same identifier there that `PrenesPredpisy` sends for receivables created locally.
            Dim id As Long = DalsiId("oc_platba", "id_platba")
            Proved("INSERT INTO oc_platba (id_platba, id_eksub, id_typ, castka, uhrazeno, splatnost, cislo_predpisu_heg) VALUES (?, ?, ?, ?, ?, ?, ?)",
                   id, eksub, typ, Castka(p, "Castka"), Castka(p, "Uhrazeno"), Datum(Pole(p, "Splatnost")), Cislo(p))
            _HegConnection.Volej("Predpis", Zaznam(Cislo(p), "VS", id))
            Zapis("Předpis " & Cislo(p) & " z Vymáhání založen jako pohledávka " & id)
        Next
    End Sub

    ''' <summary>
    ''' Platební kalendáře předpisů z Green nahradí kalendáře pohledávek Fenix; vrací počet načtených kalendářů.
    ''' </summary>
    Public Function AktualizujPlatebniKalendarDleHeG(ByVal frm As frmProgress) As Integer
        Over()
        Dim pocet As Integer = 0
        ' Instalments are grouped by record, and each group replaces the whole calendar of its
        ' receivable. `pocet` counts calendars loaded, not instalments.
        For Each g In _HegConnection.Volej("PlatebniKalendar").Elements("Zaznam").GroupBy(Function(z) Pole(z, "Predpis"))
            Dim idPlatba As Object = Skalar("SELECT id_platba FROM oc_platba WHERE cislo_predpisu_heg = ?", CInt(g.Key))
            If idPlatba Is Nothing Then
                Zapis("Platební kalendář předpisu " & g.Key & ": pohledávka ve Fenix nenalezena")
                Continue For
            End If
            ' Deleting before inserting means running this again does not duplicate instalments.
            Proved("DELETE FROM oc_plat_kal WHERE id_platba = ?", idPlatba)
            For Each s As XElement In g
                Proved("INSERT INTO oc_plat_kal (id_platba, splatnost, castka) VALUES (?, ?, ?)", idPlatba, Datum(Pole(s, "Splatnost")), Castka(s, "Castka"))
            Next
            pocet += 1
            Zapis("Platební kalendář předpisu " & g.Key & " načten k pohledávce " & idPlatba.ToString() & " (" & g.Count() & " splátek)")
        Next
        Return pocet
    End Function

    ''' <summary>
    ''' Dlužníci (subjekty s neuhrazenou pohledávkou) do organizací Green.
    ''' </summary>
    Public Sub AktualizujDluznikyDoGreenu(ByVal logFile As String, ByVal frm As frmProgress)
        ' The path is kept for all later logging on this instance, not just for this call.
        _logFile = logFile
        Over()
        ' Selects subjects that have at least one receivable where the amount exceeds what has
        ' been paid.
        Zapis("Synchronizace dlužníků do Green: přeneseno " & PrenesEksuby("id_eksub IN (SELECT id_eksub FROM oc_platba WHERE castka > uhrazeno)", frm))
    End Sub

    Public Sub AktualizovatKnihyDoGreenu(ByVal logFile As String, ByVal frm As frmProgress)
        _logFile = logFile
        Over()
        Dim dt As DataTable = Tabulka("SELECT * FROM oc_typ_pohl")
        For i As Integer = 0 To dt.Rows.Count - 1
            Prubeh(frm, "Typy pohledávek", DbVal.ToStr(dt.Rows(i)("nazev")), i + 1, dt.Rows.Count)
            ' Each type is sent with its stored book number when it has one. There is no per-row
            ' `Try` here, so the first failure stops the loop.
            Zapis("Typ pohledávky " & dt.Rows(i)("id_typ").ToString() & " přenesen do knihy předpisů " & PrenesKnihu(dt.Rows(i)))
        Next
    End Sub

    ''' <summary>
    ''' Pohledávky (OcPlatba) dosud nepřenesené do předpisů Green.
    ''' </summary>
    Public Sub AktualizovatPredpisyDoGreenu(ByVal logFile As String, ByVal frm As frmProgress)
        _logFile = logFile
        Over()
        Zapis("Synchronizace předpisů do Green: přeneseno " & PrenesPredpisy("p.cislo_predpisu_heg IS NULL", frm))
    End Sub

    ''' <summary>
    ''' Zapíše do Green skutečně vyplacenou zálohu (doklad, částka, datum, účet, měna).
    ''' </summary>
    Public Function PcZapisSkutecneVyplaceneZalohy(ByVal doklad As Integer, ByVal castka As Decimal, ByVal datum As Date, ByVal ucet As Integer,
                                                   ByVal mena As String, ByRef chyba As String) As Boolean
        Try
            ' `Over` sits inside the `Try`, so an uninitialized connector reports through `chyba`
            ' and `False` instead of throwing.
            Over()
            ' Passing `Nothing` for the number means no `Cislo` attribute is set, so each call
            ' sends a new record. The date goes as `yyyy-MM-dd` and the amount uses invariant
            ' formatting.
            Dim z As XElement = _HegConnection.Volej("Zaloha", Zaznam(Nothing, "Doklad", doklad, "Castka", castka, "Datum", datum, "Ucet", ucet, "Mena", mena))
            Zapis("Záloha dokladu " & doklad & " zapsána do Green pod číslem " & Cislo(z))
            Return True
        Catch ex As Exception
            chyba = ex.Message
            Return False
        End Try
    End Function

    Public Sub ZobrazLog()
        Using frm As New Form With {.Text = "Log synchronizace s Helios Green", .Size = New Size(900, 500), .StartPosition = FormStartPosition.CenterScreen}
            Dim dgv As New DataGridView With {.Name = "dgvLog", .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells}
            ' Shows at most the 1000 newest entries, newest first.
            dgv.DataSource = Tabulka("SELECT TOP 1000 cas, uzivatel, aplikace, zprava FROM heg_log ORDER BY id DESC")
            frm.Controls.Add(dgv)
            frm.ShowDialog()
        End Using
    End Sub

#End Region

#Region "Přenosy"

    ''' <summary>
    ''' `podminka` is appended after `WHERE` and must be valid for `eksub` alone. Each row has its
    ''' own `Try`, so a failure is logged and the loop goes on. The result counts only successful
    ''' transfers.
    ''' </summary>
    Private Function PrenesEksuby(ByVal podminka As String, ByVal frm As frmProgress) As Integer
        Dim dt As DataTable = Tabulka("SELECT * FROM eksub WHERE " & podminka)
        Dim n As Integer = 0
        For i As Integer = 0 To dt.Rows.Count - 1
            Prubeh(frm, "Ekonomické subjekty", DbVal.ToStr(dt.Rows(i)("nazev")), i + 1, dt.Rows.Count)
            Try
                Zapis("Ekonomický subjekt " & dt.Rows(i)("id_eksub").ToString() & " přenesen do organizace " & PrenesEksub(dt.Rows(i)))
                n += 1
            Catch ex As Exception
                Zapis("Ekonomický subjekt " & dt.Rows(i)("id_eksub").ToString() & ": " & ex.Message)
            End Try
        Next
        Return n
    End Function

    ''' <summary>
    ''' Sends the subject with its existing link, if it has one, in the `Cislo` attribute. The
    ''' number returned is stored as the link and also returned, which lets `PrenesPredpisy` use it
    ''' at once.
    ''' </summary>
    Friend Function PrenesEksub(ByVal r As DataRow) As Integer
        Dim org As XElement = _HegConnection.Volej("Organizace", Zaznam(r("cislo_org_heg"), "ICO", r("ico"), "Nazev", r("nazev"), "Ulice", r("ulice"), "Obec", r("obec"), "PSC", r("psc")))
        Proved("UPDATE eksub SET cislo_org_heg = ? WHERE id_eksub = ?", Cislo(org), r("id_eksub"))
        Return Cislo(org)
    End Function

    Private Function PrenesKnihu(ByVal r As DataRow) As Integer
        Dim kniha As XElement = _HegConnection.Volej("KnihaPredpisu", Zaznam(r("cislo_knihy_heg"), "Kod", r("id_typ"), "Nazev", r("nazev")))
        Proved("UPDATE oc_typ_pohl SET cislo_knihy_heg = ? WHERE id_typ = ?", Cislo(kniha), r("id_typ"))
        Return Cislo(kniha)
    End Function

    Private Function PrenesPredpisy(ByVal podminka As String, ByVal frm As frmProgress) As Integer
        ' The inner joins leave out receivables whose subject or type row is missing. `podminka`
        ' must refer to the receivable table through the alias `p`.
        Dim dt As DataTable = Tabulka("SELECT p.*, e.cislo_org_heg, t.cislo_knihy_heg FROM oc_platba p JOIN eksub e ON e.id_eksub = p.id_eksub " &
                                      "JOIN oc_typ_pohl t ON t.id_typ = p.id_typ WHERE " & podminka)
        Dim n As Integer = 0
        For i As Integer = 0 To dt.Rows.Count - 1
            Dim r As DataRow = dt.Rows(i)
            Prubeh(frm, "Předpisy", r("id_platba").ToString(), i + 1, dt.Rows.Count)
            Try
                Dim org As Object = r("cislo_org_heg"), kniha As Object = r("cislo_knihy_heg")
                ' A subject or type that was never transferred is sent first, inside the same
                ' `Try`. If that fails, the receivable is logged and skipped.
                If org Is DBNull.Value Then org = PrenesEksub(Tabulka("SELECT * FROM eksub WHERE id_eksub = ?", r("id_eksub")).Rows(0))
                If kniha Is DBNull.Value Then kniha = PrenesKnihu(Tabulka("SELECT * FROM oc_typ_pohl WHERE id_typ = ?", r("id_typ")).Rows(0))
                Dim p As XElement = _HegConnection.Volej("Predpis", Zaznam(r("cislo_predpisu_heg"), "Kniha", kniha, "Organizace", org, "VS", r("id_platba"),
                                                                        "Castka", r("castka"), "Splatnost", r("splatnost")))
                Proved("UPDATE oc_platba SET cislo_predpisu_heg = ? WHERE id_platba = ?", Cislo(p), r("id_platba"))
                Zapis("Pohledávka " & r("id_platba").ToString() & " přenesena do předpisu " & Cislo(p))
                n += 1
            Catch ex As Exception
                Zapis("Pohledávka " & r("id_platba").ToString() & ": " & ex.Message)
            End Try
        Next
        Return n
    End Function

#End Region

#Region "Pomocné"

    Private Sub Over()
        ' Guards every synchronization entry point, which therefore throws until
        ' `InitializeAndVerifyConnections` has succeeded.
        If Not _Initialized Then Throw New InvalidOperationException("Nejsou správně nastaveny parametry připojení k Fenix a Helios Green")
    End Sub

    Private Sub Zapis(ByVal zprava As String)
        ' The database row is written first, so if that insert throws, the file line is not
        ' written either.
        Proved("INSERT INTO heg_log (cas, aplikace, uzivatel, zprava) VALUES (?, ?, ?, ?)", Now, _app, _user, zprava)
        ' Without a set path, the file sits next to the program and is named after the current day
        ' in the form `yyyy-MM-dd_Synchro.log`.
        Dim soubor As String = If(_logFile <> "", _logFile, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Format(Now, "yyyy-MM-dd") & "_Synchro.log"))
        File.AppendAllText(soubor, Format(Now, "yyyy-MM-dd HH:mm:ss") & vbTab & _user & vbTab & zprava & vbCrLf)
    End Sub

    Private Shared Sub Prubeh(ByVal frm As frmProgress, ByVal text As String, ByVal detail As String, ByVal n As Integer, ByVal celkem As Integer)
        ' The percentage is n·100/total. For example, 3 of 4 gives 75, and 1 of 8 gives 12.5,
        ' which `CInt` rounds to 12. A total of 0 is divided as 1.
        If frm IsNot Nothing Then frm.Zobraz(text, detail, CInt(n * 100 / Math.Max(celkem, 1)))
    End Sub

    Private Function Prikaz(ByVal sql As String, ByVal cn As OleDbConnection, ByVal hodnoty() As Object) As OleDbCommand
        Dim cmd As New OleDbCommand(sql, cn)
        For i As Integer = 0 To hodnoty.Length - 1
            ' Parameters are positional and named `p0`, `p1` and so on. `Nothing` is sent as
            ' `DBNull`.
            cmd.Parameters.Add(New OleDbParameter("p" & i, If(hodnoty(i), DBNull.Value)))
        Next
        Return cmd
    End Function

    Friend Function Tabulka(ByVal sql As String, ByVal ParamArray hodnoty() As Object) As DataTable
        Using cn As New OleDbConnection(_conStr), da As New OleDbDataAdapter(Prikaz(sql, cn, hodnoty))
            Dim dt As New DataTable
            da.Fill(dt)
            Return dt
        End Using
    End Function

    Private Function Proved(ByVal sql As String, ByVal ParamArray hodnoty() As Object) As Integer
        Using cn As New OleDbConnection(_conStr)
            cn.Open()
            Return Prikaz(sql, cn, hodnoty).ExecuteNonQuery()
        End Using
    End Function

    Friend Function Skalar(ByVal sql As String, ByVal ParamArray hodnoty() As Object) As Object
        Using cn As New OleDbConnection(_conStr)
            cn.Open()
            Dim v As Object = Prikaz(sql, cn, hodnoty).ExecuteScalar()
            ' When there is no row, `ExecuteScalar` returns `Nothing`, and a NULL value is mapped
            ' to `Nothing` here as well, so callers handle both with one `Is Nothing` check.
            Return If(v Is DBNull.Value, Nothing, v)
        End Using
    End Function

    Private Function DalsiId(ByVal tabulka As String, ByVal sloupec As String) As Long
        Using cn As New OleDbConnection(_conStr)
            Return SpojeniDb.GetNextID(tabulka, sloupec, cn, Nothing)
        End Using
    End Function

    ''' <summary>
    ''' The `Cislo` attribute is set only for a real number, which lets the service tell an existing
    ''' record from a new one. `pole` holds name and value pairs, so it must have even length. For
    ''' example, `Zaznam(5, "ICO", 123, "Nazev", DBNull.Value)` gives `&lt;Zaznam
    ''' Cislo="5"&gt;&lt;ICO&gt;123&lt;/ICO&gt;&lt;Nazev&gt;&lt;/Nazev&gt;&lt;/Zaznam&gt;`. Dates
    ''' are formatted as `yyyy-MM-dd`, and numbers use invariant formatting.
    ''' </summary>
    Private Shared Function Zaznam(ByVal cislo As Object, ByVal ParamArray pole() As Object) As XElement
        Dim z As New XElement("Zaznam")
        If cislo IsNot Nothing AndAlso cislo IsNot DBNull.Value Then z.SetAttributeValue("Cislo", cislo)
        For i As Integer = 0 To pole.Length - 1 Step 2
            Dim v As Object = pole(i + 1)
            z.Add(New XElement(CStr(pole(i)), If(v Is Nothing OrElse v Is DBNull.Value, "",
                If(TypeOf v Is Date, CDate(v).ToString("yyyy-MM-dd"), Convert.ToString(v, CultureInfo.InvariantCulture)))))
        Next
        Return z
    End Function

    Friend Shared Function Pole(ByVal z As XElement, ByVal nazev As String) As String
        ' A missing element yields an empty string instead of `Nothing`.
        Return If(CStr(z.Element(nazev)), "")
    End Function

    Friend Shared Function Cislo(ByVal z As XElement) As Integer
        ' The element must carry a `Cislo` attribute, otherwise `.Value` is read from `Nothing`
        ' and throws.
        Return CInt(z.Attribute("Cislo").Value)
    End Function

    Private Shared Function Castka(ByVal z As XElement, ByVal nazev As String) As Decimal
        ' An empty or missing amount counts as 0. Anything else must use a dot as the decimal
        ' separator.
        Return If(Pole(z, nazev) = "", 0D, Decimal.Parse(Pole(z, nazev), CultureInfo.InvariantCulture))
    End Function

    Private Shared Function Datum(ByVal s As String) As Object
        ' An empty string becomes `DBNull`. Anything else must match `yyyy-MM-dd` exactly, or
        ' parsing throws.
        Return If(s = "", CObj(DBNull.Value), Date.ParseExact(s, "yyyy-MM-dd", CultureInfo.InvariantCulture))
    End Function

#End Region

End Class
