Imports System.Globalization
Imports System.Net

''' <summary>
''' Konektor ke schvalování dokladů v Croseus: doklady Fenix (faktury došlé a vydané, objednávky) zakládá
''' ve webové službě, odesílá je ke schválení, čte jejich stav, nastavuje datum úhrady a přikládá soubory.
''' Nastavení je pro každé IČO majitele v sau_uziv_nast (CROS_UseCros, CROS_Url, CROS_Login, CROS_Heslo
''' s IČO majitele na konci; IČO 0 bez přípony). Služba: POST {adresa}/{operace}, tělo &lt;Pozadavek&gt;,
''' odpověď &lt;Odpoved&gt;, chyba HTTP 500 s textem &lt;Chyba&gt;.
''' </summary>
Public Class Connector
    Inherits ComConnectorPredek

    ''' <summary>
    ''' The member names are what the service receives, because `ZalozitAktualizovat` sends
    ''' `typPrislibu.Value.ToString()` as the `TypPrislibu` text. Renaming a member therefore
    ''' changes the request, and so does a numeric cast of a value with no name.
    ''' </summary>
    Public Enum ETypPrislibu
        FD = 0
        OBJ = 1
        SML = 2
    End Enum

    ''' <summary>
    ''' Chooses which settings keys `Klic` builds, and is sent as `IcoMajitele` in every created
    ''' document. The value 0 selects keys that have no suffix.
    ''' </summary>
    Private _icoMajitele As Double = 0
    ''' <summary>
    ''' Holds the .NET OLE DB connection string used by every query. It stays empty until
    ''' `Initialize` succeeds, and `SetParams` uses that emptiness to tell whether settings can be
    ''' read yet.
    ''' </summary>
    Private _conStr As String = ""
    ''' <summary>
    ''' These are cached copies of the four stored settings, refreshed only by `NactiNastaveni`.
    ''' `Volej` checks `_url` and `_useCros` before each call, and it sends `_login` and `_heslo`
    ''' with every request.
    ''' </summary>
    Private _url As String = "", _login As String = "", _heslo As String = "", _useCros As Boolean = False
    ''' <summary>
    ''' The progress window is created on the first call that asks for progress and is then reused
    ''' by later calls.
    ''' </summary>
    Private _frmPrubeh As frmPrubeh

#Region "Připojení a nastavení"

    ''' <summary>
    ''' May be called before or after `Initialize`. Before it, only the value is stored and
    ''' `Initialize` loads the matching settings. After it, the settings for the new value are
    ''' reloaded immediately.
    ''' </summary>
    Public Sub SetParams(ByVal icoMajitele As Double)
        _icoMajitele = icoMajitele
        If _conStr <> "" Then NactiNastaveni()
    End Sub

    ''' <summary>
    ''' If the base initialization fails, nothing here changes and the previous connection string
    ''' and settings remain. The DSN-style connect string is converted once into the form the OLE DB
    ''' classes below need.
    ''' </summary>
    Public Overrides Function Initialize(ByVal vgConnect As String, ByVal vAppName As String, ByVal vUserName As String) As Boolean
        If Not MyBase.Initialize(vgConnect, vAppName, vUserName) Then Return False
        _conStr = SpojeniDb.GetNetConstrFromDsnConnect(vgConnect)
        NactiNastaveni()
        Return True
    End Function

    Public Function PripojitFenix(ByVal vgConnect As String, ByVal vAppName As String, ByVal vUserName As String) As Boolean
        Return Initialize(vgConnect, vAppName, vUserName)
    End Function

    ''' <summary>
    ''' Only the connection's string is taken, so the passed connection is neither opened nor used
    ''' further.
    ''' </summary>
    Public Function PripojitOledb(ByVal connection As OleDbConnection, ByVal vAppName As String, ByVal vUserName As String) As Boolean
        Return Initialize(connection.ConnectionString, vAppName, vUserName)
    End Function

    ''' <summary>
    ''' For example, `Klic("Url")` gives `CROS_Url12345678` for owner 12345678 and plain `CROS_Url`
    ''' for owner 0. The invariant culture keeps the suffix free of group separators.
    ''' </summary>
    Private Function Klic(ByVal nazev As String) As String
        Return "CROS_" & nazev & If(_icoMajitele = 0, "", _icoMajitele.ToString(CultureInfo.InvariantCulture))
    End Function

    Private Sub NactiNastaveni()
        ' Approval counts as switched on only when the stored value is exactly `"1"`. A missing
        ' key falls back to `"0"`, which means off.
        _useCros = SauUzivNastaveni.GetGlobal(_conStr, Klic("UseCros"), "0") = "1"
        _url = SauUzivNastaveni.GetGlobal(_conStr, Klic("Url"))
        _login = SauUzivNastaveni.GetGlobal(_conStr, Klic("Login"))
        _heslo = SauUzivNastaveni.GetGlobal(_conStr, Klic("Heslo"))
    End Sub

    ''' <summary>
    ''' Dialog nastavení pro IČO majitele; code je True, když nastavení nebylo uloženo.
    ''' </summary>
    Public Sub ZobrazNastaveni(ByRef code As Boolean)
        ' Starts as "not saved" so that each early exit reports that nothing was stored. This
        ' covers both an uninitialized library and a cancelled dialog.
        code = True
        If Not Initialized Then
            MsgBox("Knihovna není inicializovaná", MsgBoxStyle.Exclamation, "Croseus")
            Return
        End If
        Using frm As New frmNastaveni(_icoMajitele)
            frm.txtUrl.Text = _url
            frm.txtLogin.Text = _login
            frm.txtHeslo.Text = _heslo
            frm.chkUseCros.Checked = _useCros
            ' Returning inside `Using` disposes the form and skips both the reload and the `code =
            ' False` below.
            If frm.ShowDialog() <> DialogResult.OK Then Return
            ' All four keys are written under the current owner's suffix, overwriting whatever was
            ' stored for that owner.
            SauUzivNastaveni.SetGlobal(_conStr, Klic("UseCros"), If(frm.chkUseCros.Checked, "1", "0"))
            SauUzivNastaveni.SetGlobal(_conStr, Klic("Url"), frm.txtUrl.Text)
            SauUzivNastaveni.SetGlobal(_conStr, Klic("Login"), frm.txtLogin.Text)
            SauUzivNastaveni.SetGlobal(_conStr, Klic("Heslo"), frm.txtHeslo.Text)
        End Using
        ' Reloads from storage so the cached fields match exactly what was written.
        NactiNastaveni()
        code = False
    End Sub

#End Region

#Region "Doklady"

    Public Function Echo(ByVal text As String) As String
        Try
            ' Goes straight to `Volej`, which exempts `Echo` from the switched-on check but still
            ' needs an address. On any failure, the exception message is returned in place of the
            ' echoed text.
            Return CStr(Volej("Echo", False, New XElement("Text", text)).Element("Text"))
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Faktura došlá (FD) jako doklad PRK_PO_VZ; vrací EID (prázdný při chybě). Nezadané hodnoty se berou z dokladu Fenix.
    ''' </summary>
    Public Function ZalozitAktualizovatDoklad_PRK_PO_VZ(ByVal idDokladu As Integer, ByVal zobrazitZpravu As Boolean, Optional ByVal kody() As String = Nothing,
                                                       Optional ByVal popis As String = Nothing, Optional ByVal castka As Object = Nothing,
                                                       Optional ByVal splatnost As Object = Nothing, Optional ByVal cislo As String = Nothing,
                                                       Optional ByVal zobrazitPrubeh As Boolean = False) As String
        Return ZalozitAktualizovat("PRK_PO_VZ", "FD", idDokladu, zobrazitZpravu, kody, popis, castka, splatnost, cislo, Nothing, zobrazitPrubeh)
    End Function

    ''' <summary>
    ''' Faktura vydaná (FV) jako doklad PRK_PO_VN.
    ''' </summary>
    Public Function ZalozitAktualizovatDoklad_PRK_PO_VN(ByVal idDokladu As Integer, ByVal zobrazitZpravu As Boolean, Optional ByVal kody() As String = Nothing,
                                                       Optional ByVal popis As String = Nothing, Optional ByVal castka As Object = Nothing,
                                                       Optional ByVal splatnost As Object = Nothing, Optional ByVal cislo As String = Nothing,
                                                       Optional ByVal zobrazitPrubeh As Boolean = False) As String
        Return ZalozitAktualizovat("PRK_PO_VN", "FV", idDokladu, zobrazitZpravu, kody, popis, castka, splatnost, cislo, Nothing, zobrazitPrubeh)
    End Function

    ''' <summary>
    ''' Objednávka (OBJ) jako předběžný doklad PRK_PRED_VZ s typem příslibu.
    ''' </summary>
    Public Function ZalozitAktualizovatDoklad_PRK_PRED_VZ(ByVal idDokladu As Integer, ByVal zobrazitZpravu As Boolean, Optional ByVal kody() As String = Nothing,
                                                         Optional ByVal popis As String = Nothing, Optional ByVal castka As Object = Nothing,
                                                         Optional ByVal typPrislibu As ETypPrislibu = ETypPrislibu.FD,
                                                         Optional ByVal zobrazitPrubeh As Boolean = False) As String
        ' For orders, due date and number are always taken from the database row, because
        ' `Nothing` is passed for both. The promise type always has a value here, so orders always
        ' carry `TypPrislibu`.
        Return ZalozitAktualizovat("PRK_PRED_VZ", "OBJ", idDokladu, zobrazitZpravu, kody, popis, castka, Nothing, Nothing, typPrislibu, zobrazitPrubeh)
    End Function

    ''' <summary>
    ''' Reads the local document by id and kind and builds a `Doklad` element from it, letting
    ''' explicit arguments override row values. It then calls `ZalozitDoklad` and writes the
    ''' returned EID into `eid_croseus`. The stored EID is sent with the request, so a later call
    ''' for the same document carries the EID of the earlier one. Every failure ends in the `Catch`,
    ''' which returns an empty string.
    ''' </summary>
    Private Function ZalozitAktualizovat(ByVal typ As String, ByVal druh As String, ByVal idDokladu As Integer, ByVal zobrazitZpravu As Boolean,
                                         ByVal kody() As String, ByVal popis As String, ByVal castka As Object, ByVal splatnost As Object,
                                         ByVal cislo As String, ByVal typPrislibu As ETypPrislibu?, ByVal zobrazitPrubeh As Boolean) As String
        Try
            Dim dt As New DataTable
            ' OLE DB uses positional `?` placeholders, so the parameters must be added in the same
            ' order as they appear in the SQL.
            Using cn As New OleDbConnection(_conStr), da As New OleDbDataAdapter("SELECT * FROM uc_doklad WHERE id_dokladu = ? AND druh = ?", cn)
                da.SelectCommand.Parameters.Add(New OleDbParameter("id_dokladu", idDokladu))
                da.SelectCommand.Parameters.Add(New OleDbParameter("druh", druh))
                da.Fill(dt)
            End Using
            ' A missing row becomes an exception, so the caller gets the same optional message and
            ' empty result as for a service error.
            If dt.Rows.Count = 0 Then Throw New Exception("Doklad " & druh & " " & idDokladu & " ve Fenix neexistuje")
            Dim r As DataRow = dt.Rows(0)
            ' Each `If(argument, column)` takes the argument when it is not `Nothing` and the row
            ' value otherwise. An amount of 1234.5 is sent as `1234.5` whatever the current
            ' culture. A `DBNull` due date gives an empty `Splatnost`, and any other due date is
            ' formatted as `yyyy-MM-dd`.
            Dim doklad As New XElement("Doklad", New XAttribute("Typ", typ),
                New XElement("EID", DbVal.ToStr(r("eid_croseus"))),
                New XElement("IcoMajitele", _icoMajitele.ToString(CultureInfo.InvariantCulture)),
                New XElement("Cislo", If(cislo, DbVal.ToStr(r("cislo")))),
                New XElement("IcoPartnera", DbVal.ToStr(r("ico_partnera"))),
                New XElement("NazevPartnera", DbVal.ToStr(r("nazev_partnera"))),
                New XElement("Castka", CDec(If(castka, r("castka"))).ToString(CultureInfo.InvariantCulture)),
                New XElement("Splatnost", If(If(splatnost, r("datum_splatnosti")) Is DBNull.Value, "", CDate(If(splatnost, r("datum_splatnosti"))).ToString("yyyy-MM-dd"))),
                New XElement("Popis", If(popis, DbVal.ToStr(r("popis")))))
            If typPrislibu.HasValue Then doklad.Add(New XElement("TypPrislibu", typPrislibu.Value.ToString()))
            ' `kody` must hold at least two strings: element 0 has the names and element 1 the
            ' values, each separated by `|`. For example, `{"A|B", "1|2"}` produces two `Kod`
            ' elements, `A` with 1 and `B` with 2. Unequal counts such as `"A|B"` with `"1"` raise
            ' the exception below.
            If kody IsNot Nothing Then
                Dim nazvy() As String = kody(0).Split("|"c), hodnoty() As String = kody(1).Split("|"c)
                If nazvy.Length <> hodnoty.Length Then Throw New Exception("Počet názvů kódů (" & nazvy.Length & ") neodpovídá počtu hodnot (" & hodnoty.Length & ")")
                For i As Integer = 0 To nazvy.Length - 1
                    doklad.Add(New XElement("Kod", New XAttribute("Nazev", nazvy(i)), hodnoty(i)))
                Next
            End If
            Dim eid As String = CStr(Volej("ZalozitDoklad", zobrazitPrubeh, doklad).Element("EID"))
            ' The EID is written back only after the service has answered, so a failed call leaves
            ' the stored EID unchanged.
            Using cn As New OleDbConnection(_conStr)
                cn.Open()
                Using cmd As New OleDbCommand("UPDATE uc_doklad SET eid_croseus = ? WHERE id_dokladu = ? AND druh = ?", cn)
                    cmd.Parameters.Add(New OleDbParameter("eid", eid))
                    cmd.Parameters.Add(New OleDbParameter("id_dokladu", idDokladu))
                    cmd.Parameters.Add(New OleDbParameter("druh", druh))
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            If zobrazitZpravu Then MsgBox("Doklad " & druh & " " & idDokladu & " je v Croseus pod EID " & eid, MsgBoxStyle.Information, "Croseus")
            Return eid
        Catch ex As Exception
            If zobrazitZpravu Then MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Croseus")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Ukáže stav dokladu (a datum úhrady) a vrátí ho; prázdný při chybě.
    ''' </summary>
    Public Function ZobrazStavDokladu(ByVal eid As String) As String
        ' Passes `True` so errors are shown. `Akce` suppresses its generic success message for
        ' this operation, which lets this method show the state itself and add the payment date
        ' only when one is returned.
        Dim odp As XElement = Akce("StavDokladu", True, False, New XElement("EID", eid))
        If odp Is Nothing Then Return ""
        MsgBox("Doklad " & eid & ": " & CStr(odp.Element("Stav")) &
               If(CStr(odp.Element("DatumUhrady")) <> "", vbCrLf & "Datum úhrady: " & CStr(odp.Element("DatumUhrady")), ""), MsgBoxStyle.Information, "Croseus")
        Return CStr(odp.Element("Stav"))
    End Function

    Public Function OdeslatDokladDoSchvalovani(ByVal eid As String, ByVal zobrazitZpravu As Boolean, ByVal zobrazitPrubeh As Boolean) As Boolean
        ' Returns `True` exactly when the call succeeded, because `Akce` returns `Nothing` only
        ' after a failure. The same holds for the date methods below.
        Return Akce("OdeslatKeSchvaleni", zobrazitZpravu, zobrazitPrubeh, New XElement("EID", eid)) IsNot Nothing
    End Function

    Public Function NastavDatumUhradyDokladu(ByVal eid As String, ByVal datumUhrady As Date, ByVal zobrazitZpravu As Boolean) As Boolean
        ' Only the date part is sent, formatted as `yyyy-MM-dd`.
        Return Akce("NastavDatumUhrady", zobrazitZpravu, False, New XElement("EID", eid), New XElement("DatumUhrady", datumUhrady.ToString("yyyy-MM-dd"))) IsNot Nothing
    End Function

    Public Function SmazDatumUhradyDokladu(ByVal eid As String, ByVal zobrazitZpravu As Boolean) As Boolean
        Return Akce("SmazDatumUhrady", zobrazitZpravu, False, New XElement("EID", eid)) IsNot Nothing
    End Function

    ''' <summary>
    ''' Přiloží k dokladu soubor z uc_priloha (stejný název nahradí).
    ''' </summary>
    Public Function PridatAktualizovatPrilohu(ByVal eid As String, ByVal idSouboru As Integer, ByVal zobrazitZpravu As Boolean) As Boolean
        ' `obsah` stays `Nothing` only when no row is found. A row whose content is NULL yields an
        ' empty array, and that empty file is still sent.
        Dim nazev As String = "", obsah() As Byte = Nothing
        Using cn As New OleDbConnection(_conStr)
            cn.Open()
            Using cmd As New OleDbCommand("SELECT nazev_souboru, obsah FROM uc_priloha WHERE id_souboru = ?", cn)
                cmd.Parameters.Add(New OleDbParameter("id_souboru", idSouboru))
                Using reader As OleDbDataReader = cmd.ExecuteReader()
                    If reader.Read() Then
                        nazev = DbVal.ToStr(reader(0))
                        obsah = If(reader.IsDBNull(1), New Byte() {}, CType(reader(1), Byte()))
                    End If
                End Using
            End Using
        End Using
        If obsah Is Nothing Then
            If zobrazitZpravu Then MsgBox("Soubor přílohy " & idSouboru & " ve Fenix neexistuje", MsgBoxStyle.Exclamation, "Croseus")
            Return False
        End If
        ' The file name and the Base64 text of the content travel as child elements next to the
        ' EID.
        Return Akce("PridatPrilohu", zobrazitZpravu, False, New XElement("EID", eid), New XElement("Nazev", nazev),
                    New XElement("Obsah", Convert.ToBase64String(obsah))) IsNot Nothing
    End Function

#End Region

#Region "Volání služby"

    ''' <summary>
    ''' Wraps `Volej` for the public document actions. On success it optionally reports the returned
    ''' `Stav` and returns the response. On failure it optionally shows the error and returns
    ''' `Nothing`, which callers turn into `False` or an empty string.
    ''' </summary>
    Private Function Akce(ByVal operace As String, ByVal zobrazitZpravu As Boolean, ByVal zobrazitPrubeh As Boolean, ByVal ParamArray obsah() As XElement) As XElement
        Try
            Dim odp As XElement = Volej(operace, zobrazitPrubeh, obsah)
            If zobrazitZpravu AndAlso operace <> "StavDokladu" Then MsgBox("Akce " & operace & " provedena, stav dokladu: " & CStr(odp.Element("Stav")), MsgBoxStyle.Information, "Croseus")
            Return odp
        Catch ex As Exception
            If zobrazitZpravu Then MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Croseus")
            Return Nothing
        End Try
    End Function

    Private Function Volej(ByVal operace As String, ByVal zobrazitPrubeh As Boolean, ByVal ParamArray obsah() As XElement) As XElement
        If _url = "" Then Throw New Exception("Není nastavena adresa webové služby Croseus")
        ' `Echo` is exempt from this check, so it works while approval is switched off for the
        ' owner. Every other operation stops here before any window or request is created.
        If operace <> "Echo" AndAlso Not _useCros Then Throw New Exception("Schvalování Croseus není pro IČO majitele " & _icoMajitele.ToString() & " zapnuto")
        If zobrazitPrubeh Then
            ' The window is shown before the blocking request and hidden in `Finally`, whatever
            ' the outcome.
            If _frmPrubeh Is Nothing Then _frmPrubeh = New frmPrubeh()
            _frmPrubeh.Initialize("Čekání na odpověď ws Croseus", operace)
        End If
        Try
            ' The UTF-8 encoding makes the body bytes match the charset named in the
            ' `Content-Type` header.
            Using wc As New WebClient With {.Encoding = Text.Encoding.UTF8}
                wc.Headers(HttpRequestHeader.ContentType) = "text/xml; charset=utf-8"
                ' The credentials become attributes of the root element, and the passed elements
                ' become its children in the order given.
                Dim pozadavek As New XElement("Pozadavek", New XAttribute("Login", _login), New XAttribute("Heslo", _heslo), obsah)
                ' Trimming one trailing slash makes an address stored as `x/` or as `x` both post
                ' to `x/Echo`. The response body must be XML, or `Parse` throws.
                Return XElement.Parse(wc.UploadString(_url.TrimEnd("/"c) & "/" & operace, pozadavek.ToString()))
            End Using
        Catch ex As WebException When ex.Response IsNot Nothing
            Using sr As New IO.StreamReader(ex.Response.GetResponseStream())
                Throw New Exception("Croseus: " & XElement.Parse(sr.ReadToEnd()).Value, ex)
            End Using
        Finally
            If zobrazitPrubeh Then _frmPrubeh.StopPruheb()
        End Try
    End Function

#End Region

End Class
