Imports System.Collections.Concurrent
Imports System.Data.OleDb
Imports System.Diagnostics
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports Syvafen.Fenix.IRE.Business
Imports Syvafen.Fenix.IRE.UI
Imports Syvafen.Fenix.NamedPipesLibrary.Models
Imports Syvafen.Fenix.SpolecneKlient
Imports Syvafen.Fenix.VaultClient
Imports Xunit

' The IRE module against the MariaDB of db/start.sh and the register stand-ins (ISIR on 8741, CRPDPH on
' 8742, SMTP sink on 18725) this file starts. Rows 4200-4299 of the base tables are this file's.
' Windows are made: run under xvfb-run; the licence test also needs xdotool.
Public Class IreTests
    ''' <summary>
    ''' Every helper and the automatic-check setup test compare against this exact string, so its
    ''' wording and order must match what the program rebuilds from its own settings.
    ''' </summary>
    Private Const ConnString As String = "Provider=SQLOLEDB.1;Persist Security Info=True;Data Source=(local);Initial Catalog=fenix;User ID=fenix;Password=fenix"
    Private Shared ReadOnly Dir As String = AppDomain.CurrentDomain.BaseDirectory
    Private Shared _pripraveno As Boolean
    ''' <summary>
    ''' Kept shared so the notification tests can read the messages the sink has received across all
    ''' tests in the run.
    ''' </summary>
    Private Shared _smtp As SmtpSink.SmtpServer

    Public Sub New()
        If _pripraveno Then Return
        _pripraveno = True
        ' Must come before the structure check and any Business call, which take their connection
        ' from this keeper.
        ConnectionKeeper.SetConnStringIfEmpty(ConnString, SpojeniDb.ESupportedProviders.Klient_SQLServer)
        ' The tables and state rows asserted in StartCreatesTheModuleTablesAndTheInsolvencyStates
        ' are what this pass leaves in the database.
        DatabaseChecker.OveritUpravitStruktury(New SpojeniDb.ConnectionInfo With {.ConnString = ConnString})
        Try ' the stand-ins on the ports the program's settings name; one started by hand serves as well
            Dim isir As New IsirService.IsirServer(8741, Path.Combine(Dir, "isir-data.xml"))
            Dim crp As New CrpDphService.CrpDphServer(8742, Path.Combine(Dir, "crpdph-data.xml"))
        Catch ex As Exception
        End Try
        ' The sink listens on 18725, the port the notification tests write into the global SMTP
        ' settings.
        _smtp = New SmtpSink.SmtpServer(18725, Path.Combine(Path.GetTempPath(), "ire-tests-mail"))
        NastavParametry()
        Run("DELETE FROM kdf_ekosub WHERE ek_sub BETWEEN 4200 AND 4299", "DELETE FROM poh_dluznik WHERE dluznik BETWEEN 4200 AND 4299",
            "DELETE FROM poh_dluznik_ire WHERE id_dluznik BETWEEN 4200 AND 4299",
            "INSERT INTO kdf_ekosub (ek_sub, naz_org, ico, typ_os, pldph, stav, typ_cinnosti) VALUES (4201, 'STAVBY MORAVA s.r.o.', '25596641', 'P', 'A', 1, 0)",
            "INSERT INTO poh_dluznik (dluznik, cis_dluz, jmeno, prijmeni, narozeni, akt_dluznik, typ_dluz) VALUES " &
            "(4201, '7001011234', 'Petr', 'Dvořák', '1970-01-01', 1, 1), (4202, '26000001', '', 'Čistá firma a.s.', NULL, 1, 0)",
            "DELETE FROM uzivatel WHERE id_uziv = 4201", "INSERT INTO uzivatel (id_uziv, login_uziv, admin_uziv) VALUES (4201, 'ire_admin', 1)")
        ' Drops any settings cached before the fixtures were written, so the first read in a test
        ' sees this state.
        Nastaveni.Globalni.ResetCache()
    End Sub

    ''' <summary>The module's settings (uc_param_ico, IRE_*) the tests run with: no waits, the shortest batch pause, no exclusion window.</summary>
    Private Shared Sub NastavParametry()
        ' Deleting by name as well as by id range also removes IRE_ rows outside 4200-4299, such
        ' as any the settings form saved. Row 4200 is the one
        ' CheckServiceErrorInTheStatusIsRaisedNotTakenForNoRecord redirects, and calling this
        ' method restores it.
        Run("DELETE FROM uc_param_ico WHERE id_par BETWEEN 4200 AND 4299 OR nazev_par LIKE 'IRE_%'",
            "INSERT INTO uc_param_ico (id_par, ico, rok_od, rok_do, nazev_par, hodnota_par) VALUES " &
            "(4200, 0, 0, 9999, 'IRE_UrlWsIsir', 'http://127.0.0.1:8741/isir_cuzk_ws/IsirWsCuzkService'), (4201, 0, 0, 9999, 'IRE_WsSleep', '0'), " &
            "(4202, 0, 0, 9999, 'IRE_WsBatchExclude', '0'), (4203, 0, 0, 9999, 'IRE_WsBatchPause', '1')")
        ' Without this reset, code that already read the settings would keep the old URL and
        ' timings.
        Nastaveni.Globalni.ResetCache()
    End Sub

    ''' <summary>
    ''' Every statement runs in order on one connection; the first failing one throws, and the rest
    ''' are skipped.
    ''' </summary>
    Private Shared Sub Run(ParamArray prikazy As String())
        Using cn As New OleDbConnection(ConnString)
            cn.Open()
            For Each sql As String In prikazy
                Call New OleDbCommand(sql, cn).ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row. Callers pass it to CInt or ToString, so a query
    ''' that finds no row or a NULL makes the test fail rather than pass.
    ''' </summary>
    Private Shared Function Scalar(sql As String) As Object
        Using cn As New OleDbConnection(ConnString)
            cn.Open()
            Return New OleDbCommand(sql, cn).ExecuteScalar()
        End Using
    End Function

    ''' <summary>A watched subject of subscriber 4201 ("Odběratel IRE", e-mail to the sink) made from debtor 4201.</summary>
    Private Shared Function PredplatitelSeSubjektem() As PredplatitelNotifikaci
        ' Link rows go first, then watched subjects, then subscribers, so every caller starts with
        ' exactly one subscriber watching one subject. The print, picker and detail tests count
        ' rows from that baseline.
        Run("DELETE FROM ire_subjekty_predplatitele", "DELETE FROM ire_sledovany_subjekt", "DELETE FROM ire_predplatitel")
        Dim p As New PredplatitelNotifikaci(0, "4201", "Odběratel IRE", "odberatel@ire.test", False, "", PredplatitelNotifikaci.ETypReportu.Všechny, 0, Nothing)
        ' The id the save returns is stored back, so the later link insert and the callers'
        ' lookups by p.Id use the database key.
        p.Id = p.DbUlozit()
        p.DbPridatSledovanySubjekt(New SledovanySubjekt(New Dluznik(4201)))
        Return p
    End Function

    Private Shared Function SpustIre(ParamArray args As String()) As Process
        ' The executable path is quoted, but the arguments are joined with single spaces, so no
        ' single argument may contain a space. UseShellExecute must be False for the environment
        ' variable below to apply.
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(Dir, "IRE.exe") & """ " & String.Join(" ", args)) With {.UseShellExecute = False}
        ' Makes Mono resolve the program's Windows-style paths case-insensitively and with
        ' backslashes.
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(psi)
    End Function

    Private Shared Function RelaceSpousteni() As String
        ' The session carries login ire_admin, which the licence test then looks for in the login
        ' entry of ire_log.
        Return New SessionVaultClientCom().CreateSession(ConnString & ";Fenix User=ire_admin;Fenix Auth=Uspechoren", 120, "")
    End Function

    <Fact>
    Public Sub StartCreatesTheModuleTablesAndTheInsolvencyStates()
        Assert.Equal(17, CInt(Scalar("SELECT COUNT(*) FROM ire_stav_konkursu")))
        Assert.Equal("KONKURS", Scalar("SELECT stav_konkursu FROM ire_stav_konkursu WHERE id_stav_konkursu = 7").ToString())
        ' COUNT over an empty result is 0, but the query fails if the column is absent, so this
        ' checks the column exists without needing rows.
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(url_detail_rizeni) FROM ire_sledovany_subjekt WHERE 0 = 1")))
    End Sub

    <Fact>
    Public Sub EconomicSubjectCheckStoresTheStateTheRegisterHolds()
        Dim eksub As New EksubFx(4201, False)
        Assert.Equal(StavKonkursu.EStavIsir.KONKURS, eksub.OveritVIsir())
        Assert.Equal(7, CInt(Scalar("SELECT insolvencni_rejstrik_stav FROM kdf_ekosub WHERE ek_sub = 4201")))
    End Sub

    <Fact>
    Public Sub DebtorCheckFindsAPersonByBirthNumberAndAFirmWithoutRecord()
        ' The person is found by birth number 7001011234. The firm's IČO 26000001 gets no record.
        Assert.Equal(StavKonkursu.EStavIsir.ODDLUŽENÍ, New Dluznik(4201).OveritVIsir())
        Assert.Equal(StavKonkursu.EStavIsir.NEMÁ_ZÁPIS, New Dluznik(4202).OveritVIsir())
        ' The debtor's state goes to the side table poh_dluznik_ire, not to poh_dluznik. ODDLUŽENÍ
        ' is stored as 12.
        Assert.Equal(12, CInt(Scalar("SELECT insolvencni_rejstrik_stav FROM poh_dluznik_ire WHERE id_dluznik = 4201")))
    End Sub

    <Fact>
    Public Sub EventDownloadMirrorsTheRegisterFeed()
        ' The mirror tables and ire_aktualizace are cleared together, so the download is not a
        ' continuation of an earlier one and its counts are exact.
        Run("DELETE FROM ire_aktualizace", "DELETE FROM ire_udalost", "DELETE FROM ire_osoba", "DELETE FROM ire_vec", "DELETE FROM ire_adresa")
        Assert.True(Aktualizator.AktualizujLokalniDb())
        Assert.Equal(3, CInt(Scalar("SELECT COUNT(DISTINCT Id_Udalost) FROM ire_udalost")))
        Assert.Equal("25596641", Scalar("SELECT ic FROM ire_osoba WHERE Id_Udalost = 1").ToString())
        Assert.Equal("Brno", Scalar("SELECT mesto FROM ire_adresa WHERE Id_Udalost = 1").ToString())
        Assert.Equal(3L, PosledniAktualizace.LastId)
    End Sub

    <Fact>
    Public Sub VatPayerCheckReportsUnreliabilityAndPublishedAccounts()
        Dim info As New PlatceDphInfo
        Dim stav As StavOvereni = CRPDPHConnector.OverPlatceDph("CZ25596641", info)
        Assert.Equal(0, stav.StavOvereniKod)
        Assert.Equal(WsCrpDph.NespolehlivyPlatceType.ANO, info.NespolehlivyPlatceStav)
        Assert.Equal("19-2000145399", info.ZverejneneUcty(0).CisloUctu)
        ' The same info object is reused. NENALEZEN replacing the ANO from the first call shows
        ' that each query overwrites the earlier result.
        CRPDPHConnector.OverPlatceDph("CZ99999999", info)
        Assert.Equal(WsCrpDph.NespolehlivyPlatceType.NENALEZEN, info.NespolehlivyPlatceStav)
    End Sub

    <Fact>
    Public Sub UnattendedRunChecksEveryWatchedSubject()
        PredplatitelSeSubjektem()
        ' Only earlier finish entries are removed, so the count of 1 below proves that this run
        ' wrote exactly one.
        Run("DELETE FROM ire_log WHERE popis LIKE 'Ukončena automatická aktualizace%'")
        ' Connection values for the unattended run. The password is stored as Base64 of its UTF-16
        ' bytes.
        For Each hodnota In {"Provider|0", "Server|(local)", "Database|fenix", "Login|fenix", "Pwd|" & Convert.ToBase64String(Text.Encoding.Unicode.GetBytes("fenix"))}
            Registr.PisReg("IRE", hodnota.Split("|"c)(0), hodnota.Split("|"c)(1), Microsoft.Win32.RegistryValueKind.String, "Executor")
        Next
        Using p As Process = SpustIre("/a")
            ' The wait is bounded at 120 s so a hung run fails the test instead of blocking it.
            Assert.True(p.WaitForExit(120000))
            Assert.Equal(0, p.ExitCode)
        End Using
        ' The one watched subject is debtor 4201, so the run must leave ODDLUŽENÍ's id, 12.
        Assert.Equal(12, CInt(Scalar("SELECT id_stav_konkursu FROM ire_sledovany_subjekt")))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM ire_log WHERE popis LIKE 'Ukončena automatická aktualizace%'")))
    End Sub

    <Fact>
    Public Sub NotificationRunMailsEachSubscriberItsSubjects()
        PredplatitelSeSubjektem()
        ' Points mail at the sink. The empty login below is set so the run does not use login
        ' values from elsewhere.
        SauUzivNastaveni.SetGlobal(ConnString, "SMTP_Server", "127.0.0.1")
        SauUzivNastaveni.SetGlobal(ConnString, "SMTP_Port", "18725")
        SauUzivNastaveni.SetGlobal(ConnString, "SMTP_Odesilatel", "ire@ire.test")
        SauUzivNastaveni.SetGlobal(ConnString, "SMTP_Login", "")
        Using p As Process = SpustIre("/m")
            Assert.True(p.WaitForExit(120000))
        End Using
        ' Last picks this run's message if the sink already holds mail from earlier tests.
        Dim zprava = _smtp.Messages.Last(Function(m) m.To.Contains("odberatel@ire.test"))
        ' The encoded fragment must appear in the raw message data as the test expects it.
        Assert.Contains("=3D=201?=", zprava.Data)
        ' The body starts after the first blank line that ends the headers.
        ' Convert.FromBase64String skips the leading CR/LF and the line breaks inside the body.
        Dim html As String = Text.Encoding.UTF8.GetString(Convert.FromBase64String(zprava.Data.Substring(zprava.Data.IndexOf(vbCrLf & vbCrLf))))
        ' The watched debtor appears surname first.
        Assert.Contains("<td>Dvořák Petr</td>", html)
        Assert.Contains("<td>ODDLUŽENÍ</td>", html)
        ' Only one subscriber row exists, so this reads the date set by this run.
        Assert.False(IsDBNull(Scalar("SELECT datum_odeslani_emailu FROM ire_predplatitel")))
    End Sub

    ''' <summary>Runs the action; a timer hands each modal window it opens to inspect before closing it.</summary>
    Private Shared Sub SDialogem(akce As Action, prohlidka As Action(Of Form))
        ' A Windows Forms timer ticks on the UI thread. A modal dialog opened by akce runs its own
        ' message loop, so the ticks still fire while ShowDialog blocks.
        Dim tmr As New System.Windows.Forms.Timer With {.Interval = 300}
        AddHandler tmr.Tick, Sub()
                                 ' The newest modal form is taken. When several dialogs open one
                                 ' after another, each is inspected and closed on a later tick,
                                 ' and then akce continues.
                                 Dim okno = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal)
                                 If okno Is Nothing Then Return
                                 prohlidka(okno)
                                 okno.Close()
                             End Sub
        tmr.Start()
        akce()
        ' An action that opens no modal window returns without any tick acting.
        tmr.Dispose()
    End Sub

    <Fact>
    Public Sub PrintPreviewRendersTheWatchedSubjects()
        PredplatitelSeSubjektem()
        ' -1 stays if no frmReport appears, so the assert fails instead of passing on a default of
        ' 0.
        Dim radky As Integer = -1
        SDialogem(Sub() SledovaneSubjektyTools.Tisk(SledovanySubjektList.DejSeznamSledovanychSubjektu(StavKonkursu.EStavIsirFiltr._Všichni_, False, False)),
                  Sub(okno) radky = If(TypeOf okno Is frmReport, CType(okno, frmReport).rptViewer.RenderedTable.Rows.Count, radky))
        Assert.Equal(1, radky)
    End Sub

    <Fact>
    Public Sub SubjectPickerAddsOnlyUnwatchedSubjectsToTheSubscriber()
        Dim p As PredplatitelNotifikaci = PredplatitelSeSubjektem()
        Using frm As New frmSledovaneSubjektyVyber(p)
            frm.Show()
            ' Only debtors not yet watched are listed, so debtor 4201 (birth number 7001011234)
            ' must be missing.
            Dim cisla = frm.dgvSubjekty.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CType(r.DataBoundItem, Dluznik).Cislo).ToList()
            Assert.DoesNotContain("7001011234", cisla)
            frm.dgvSubjekty.ClearSelection()
            ' IndexOf gives -1 if firm 26000001 were absent, and indexing then throws.
            frm.dgvSubjekty.Rows(cisla.IndexOf("26000001")).Selected = True
            Assert.Equal(1, frm.PridatVybrane())
        End Using
        ' The one subject from the fixture plus the one just added gives 2.
        Assert.Equal(2, SledovanySubjektList.DejSeznamSledovanychSubjektuPredplatitele(p.Id).Count)
    End Sub

    <Fact>
    Public Sub SubscriberDetailStaysOpenAfterRemovingAWatchedSubject()
        Dim p As PredplatitelNotifikaci = PredplatitelSeSubjektem()
        ' kliknuto makes the removal click run only once; vyjmuto is set only after PerformClick
        ' returns, that is, after the confirmation was answered and the removal ran.
        Dim kliknuto, vyjmuto As Boolean
        Dim radky As Integer = -1
        ' The empty second argument means no single login.
        Using frm As New FrmPredplatiteleNotifikaciDetail(p.Id, "")
            Dim tmr As New System.Windows.Forms.Timer With {.Interval = 300}
            AddHandler tmr.Tick, Sub()
                                     Dim okno = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal)
                                     If okno Is Nothing Then Return
                                     ' Any modal window other than the detail is the removal
                                     ' question, and setting its DialogResult to Yes closes it.
                                     If okno IsNot frm Then
                                         okno.DialogResult = DialogResult.Yes ' the question whether to remove the subject
                                     ElseIf Not kliknuto Then
                                         kliknuto = True
                                         ' The click is queued to the detail's message loop rather
                                         ' than done inside this tick handler, so the question it
                                         ' opens is handled from the form's loop.
                                         frm.BeginInvoke(New Action(Sub()
                                                                        frm.dgvSledovaneSubjekty.Rows(0).Selected = True
                                                                        frm.btnSubjekVyjmout.PerformClick()
                                                                        vyjmuto = True
                                                                    End Sub))
                                     ElseIf vyjmuto Then
                                         ' The count is read while the detail is still open. If
                                         ' the detail had closed itself, ShowDialog would have
                                         ' returned and radky would stay -1.
                                         radky = frm.dgvSledovaneSubjekty.Rows.Count
                                         frm.Close()
                                     End If
                                 End Sub
            tmr.Start()
            frm.ShowDialog()
            tmr.Dispose()
        End Using
        Assert.Equal(0, radky)
        Assert.Empty(SledovanySubjektList.DejSeznamSledovanychSubjektuPredplatitele(p.Id))
    End Sub

    <Fact>
    Public Sub DebtorListShowsTheDebtorsWithTheirRegisterState()
        Using frm As New Syvafen.Fenix.IRE.FrmDluznikSeznam()
            frm.Show()
            Dim dluznici = frm.dgvDluznici.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CType(r.DataBoundItem, Dluznik)).ToList()
            Assert.Contains(dluznici, Function(d) d.Id = 4201)
            Assert.Contains(dluznici, Function(d) d.Id = 4202)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectorChecksADebtorForTheHost()
        Dim c As New Syvafen.Fenix.IRE.Connector.Connector()
        ' Initialisation with the test connection, module name "IRE" and login ire_admin must
        ' succeed before any check.
        Assert.True(c.Initialize(ConnString, "IRE", "ire_admin"))
        ' The connector has its own state enum and gives the same ODDLUŽENÍ the Business check
        ' returns for debtor 4201.
        Assert.Equal(Syvafen.Fenix.IRE.Connector.Connector.EStavIsir.ODDLUŽENÍ, c.AktualizujStavPlatcePohledavek(4201))
    End Sub

    <Fact>
    Public Sub StartWithoutLicenceRecordShowsTheRefusalAndEnds()
        ' No licence record exists, so the program shows its refusal. The session argument logs
        ' ire_admin in before that.
        Using p As Process = SpustIre("-px5000", RelaceSpousteni())
            OdpovezOdmitnutiLicence(p)
        End Using
        ' MariaDB interval syntax; the five-minute window keeps entries from old runs out of the
        ' count.
        Assert.True(CInt(Scalar("SELECT COUNT(*) FROM ire_log WHERE popis LIKE 'Přihlášen uživatel <ire_admin>%' AND datumcas > NOW() - INTERVAL 5 MINUTE")) > 0)
    End Sub

    ''' <summary>Answers the started program's licence refusal; the program then ends with 0.</summary>
    Private Shared Sub OdpovezOdmitnutiLicence(p As Process)
        Dim okno As String = ""
        ' Polls for up to 60 s (120 × 500 ms). It stops early if the program has already exited,
        ' and then the empty window id fails the assert.
        For i As Integer = 1 To 120
            ' xdotool matches the title as a regular expression and prints nothing when no window
            ' matches.
            okno = Xdotool("search --name ""Neplatn.*licence""").Trim()
            If okno <> "" OrElse p.HasExited Then Exit For
            Thread.Sleep(500)
        Next
        Assert.NotEqual("", okno)
        ' Several matching windows are printed one id per line, so only the first is used. Return
        ' presses the dialog's default button.
        Xdotool("key --window " & okno.Split(CChar(vbLf))(0) & " Return")
        Assert.True(p.WaitForExit(30000))
        Assert.Equal(0, p.ExitCode)
    End Sub

    Private Shared Function Xdotool(args As String) As String
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' Standard output is read to the end before WaitForExit, so a full pipe buffer cannot
            ' leave both processes waiting.
            Dim vystup As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return vystup
        End Using
    End Function

    <Fact>
    Public Sub LauncherModeReportsTheStartOverNamedPipes()
        ' The pipe handler runs outside the test thread. The blocking collection hands each
        ' received text over in order, and TryTake returns False on timeout.
        Dim prijato As New BlockingCollection(Of String)
        Dim launcher As New NamedPipeClient()
        AddHandler launcher.RetrivePipeCommand, Function(text As String)
                                                     prijato.Add(text)
                                                     ' The launcher's answer to each command the program
                                                     ' sends.
                                                     Return "Success"
                                                 End Function
        launcher.CreateClientIn("IRE", "S", -1)
        ' The program reports MDIForm_Load first, then its window title, which carries the
        ' unlicensed marker.
        Using p As Process = SpustIre("-nppx5000", RelaceSpousteni())
            Try
                Dim text As String = Nothing
                Assert.True(prijato.TryTake(text, 90000))
                Assert.Equal("MDIForm_Load", text)
                Assert.True(prijato.TryTake(text, 30000))
                Assert.Equal("MainWindowTitle=Insolvenční rejstřík !!! NELICENCOVANÁ INSTALACE !!!", text)
                OdpovezOdmitnutiLicence(p)
            Finally
                ' Runs even when an assert fails, so the pipe is released and no program instance
                ' is left running.
                launcher.CancelClientPipe(True)
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
    End Sub
    <Fact>
    Public Sub SettingsFormStoresTheGlobalSettings()
        Using cn As New OleDbConnection(ConnString) ' a setting that Load reads late
            cn.Open()
            ' OleDb binds "?" placeholders by position, so the order of the AddWithValue calls
            ' matters, not their names.
            Dim cmd As New OleDbCommand("INSERT INTO uc_param_ico (id_par, ico, rok_od, rok_do, nazev_par, hodnota_par) VALUES (?, 0, 0, 9999, ?, ?)", cn)
            cmd.Parameters.AddWithValue("id_par", 4204)
            cmd.Parameters.AddWithValue("nazev_par", "IRE_ProxyAdresa")
            cmd.Parameters.AddWithValue("hodnota_par", "proxy.ire.test:3128")
            cmd.ExecuteNonQuery()
        End Using
        ' The form must read the new row, not a cached set without the proxy address.
        Nastaveni.Globalni.ResetCache()
        Using frm As New Syvafen.Fenix.IRE.FrmNastaveni()
            frm.Show()
            frm.nudSendTimeout.Value = 45
            frm.txtProxyPwd.Text = "Tajne-heslo"
            ' Applying stores the settings. The asserts then check that the edited values and the
            ' proxy address, which was not edited, all survive, and that the URL is left
            ' unchanged.
            frm.btnPouzit.PerformClick()
        End Using
        Assert.Equal(45, CInt(Nastaveni.Globalni.WsIsirSendTimeout))
        Assert.Equal("Tajne-heslo", Nastaveni.Globalni.Proxy.Password)
        Assert.Equal("proxy.ire.test:3128", Nastaveni.Globalni.Proxy.Adresa)
        Assert.Equal("http://127.0.0.1:8741/isir_cuzk_ws/IsirWsCuzkService", Nastaveni.Globalni.WsIsirUrl)
        ' Removes row 4204 and any IRE_ rows the form saved, restoring the shortened timings for
        ' later tests.
        NastavParametry()
    End Sub

    <Fact>
    Public Sub IsirSearchFormListsTheProceedingsOfACompany()
        Using frm As New Syvafen.Fenix.IRE.frmNajdiSubjektyIsir("")
            frm.Show()
            frm.txtIco.Text = "25596641"
            frm.btnSearch.PerformClick()
            Assert.Equal(1, frm.dgvData.Rows.Count)
            ' The grid is bound to the register's own data type, so the state is read as its raw
            ' text.
            Assert.Equal("KONKURS", CType(frm.dgvData.Rows(0).DataBoundItem, WsIsir2.isirWsCuzkData).druhStavKonkursu)
        End Using
    End Sub

    <Fact>
    Public Sub CaseNumberQueryFindsTheProceeding()
        Dim data = WsIsirCuzkComm.Instance.GetIsirWsCuzkData(New IsirWsCuzkParams With {.DruhVec = "INS", .BcVec = 877, .Rocnik = 2025})
        Assert.Equal("7001011234", data.Single().rc)
        Assert.Equal("ODDLUŽENÍ", data.Single().druhStavKonkursu)
    End Sub

    <Fact>
    Public Sub CheckServiceErrorInTheStatusIsRaisedNotTakenForNoRecord()
        Using l As New Net.HttpListener ' a register that answers every call with an SQL fault in its status
            l.Prefixes.Add("http://127.0.0.1:8743/")
            l.Start()
            ' A background thread, so it cannot keep the test process alive. GetContext throws
            ' once the listener is disposed at the end of the Using, and that ends the loop.
            Dim t As New Thread(Sub()
                                    Dim odpoved = Text.Encoding.UTF8.GetBytes("<soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body><t:getIsirWsCuzkDataResponse xmlns:t=""http://isirws.cca.cz/types/""><stav><kodChyby>SQL1</kodChyby><textChyby>Chyba databáze</textChyby></stav></t:getIsirWsCuzkDataResponse></soap:Body></soap:Envelope>")
                                    Try
                                        Do
                                            Dim ctx = l.GetContext()
                                            ctx.Response.ContentType = "text/xml; charset=utf-8"
                                            ctx.Response.OutputStream.Write(odpoved, 0, odpoved.Length)
                                            ctx.Response.Close()
                                        Loop
                                    Catch ex As Exception ' the listener closed
                                    End Try
                                End Sub) With {.IsBackground = True}
            t.Start()
            ' Row 4200 holds the ISIR URL. It is pointed at this listener, and the reset makes the
            ' next call use it.
            Run("UPDATE uc_param_ico SET hodnota_par = 'http://127.0.0.1:8743/' WHERE id_par = 4200")
            Nastaveni.Globalni.ResetCache()
            Try
                ' Assert.Throws needs exactly Exception, not a subclass. The message must carry
                ' the fault code, showing that the fault is raised and not taken for a subject
                ' with no record.
                Assert.Contains("SQL1", Assert.Throws(Of Exception)(Function() WsIsirCuzkComm.Instance.GetIsirWsCuzkData("25596641", "")).Message)
            Finally
                NastavParametry()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub EventLogFormListsTheLoggedEvents()
        UdalostList.ZapisUdalost("Zkouška evidence událostí IRE", Udalost.ETypUdalosti.Konfigurace, 0, True)
        Using frm As New Syvafen.Fenix.IRE.frmUdalostiSeznam()
            frm.Show()
            ' A prefix match finds the entry just written among the rows the list shows.
            Assert.Contains(frm.dgvUdalosti.Rows.Cast(Of DataGridViewRow)(), Function(r) CType(r.DataBoundItem, Udalost).Popis.StartsWith("Zkouška evidence událostí IRE"))
        End Using
    End Sub
    <Fact>
    Public Sub SubscriberListSendsTheNotificationsByHand()
        PredplatitelSeSubjektem()
        SauUzivNastaveni.SetGlobal(ConnString, "SMTP_Server", "127.0.0.1")
        SauUzivNastaveni.SetGlobal(ConnString, "SMTP_Port", "18725")
        SauUzivNastaveni.SetGlobal(ConnString, "SMTP_Odesilatel", "ire@ire.test")
        ' The sink and the log keep entries from earlier tests, so both counts are taken first and
        ' compared afterwards.
        Dim pred As Integer = _smtp.Messages.Count
        Dim zaznamu As Integer = CInt(Scalar("SELECT COUNT(*) FROM ire_log WHERE typ = 5"))
        Using frm As New FrmPredplatiteleNotifikaciSeznam()
            frm.Show()
            ' Any modal window the button opens is closed unread.
            SDialogem(Sub() frm.tsbRozeslatVse.PerformClick(), Sub(okno) Return)
        End Using
        Assert.Contains(_smtp.Messages.Skip(pred), Function(m) m.To.Contains("odberatel@ire.test"))
        ' Exactly one log entry of type 5 must be added by this sending.
        Assert.Equal(zaznamu + 1, CInt(Scalar("SELECT COUNT(*) FROM ire_log WHERE typ = 5")))
    End Sub

    <Fact>
    Public Sub AutomaticCheckSetupStoresTheConnectionTheUnattendedRunsUse()
        Try
            Using frm As New Syvafen.Fenix.IRE.frmAutoOverovani()
                frm.Show()
                frm.txtServer.Text = "(local)"
                frm.txtDatabase.Text = "fenix"
                frm.txtDbLogin.Text = "fenix"
                frm.txtDbHeslo.Text = "fenix"
                ' Saving may open a modal message, which is closed unread.
                SDialogem(Sub() frm.cmuiUlozitIni.PerformClick(), Sub(okno) Return)
            End Using
            ' With the default provider, the stored settings must rebuild exactly the SQLOLEDB
            ' string the tests use.
            Assert.Equal(ConnString, SpojeniDb.GetAutoConnString("IRE"))
        Finally
            ' The ini file is removed even on failure, so later runs do not start from a stored
            ' connection.
            File.Delete(SpojeniDb.IniFileName)
        End Try
    End Sub

    <Fact>
    Public Sub AutomaticCheckSetupKeepsTheStoredProviderOnTheNextSave()
        Try
            Using frm As New Syvafen.Fenix.IRE.frmAutoOverovani()
                frm.Show()
                frm.cboProvider.SelectedItem = SpojeniDb.ESupportedProviders.OleDb
                frm.txtServer.Text = "(local)"
                frm.txtDatabase.Text = "fenix"
                frm.txtDbLogin.Text = "fenix"
                frm.txtDbHeslo.Text = "fenix"
                SDialogem(Sub() frm.cmuiUlozitIni.PerformClick(), Sub(okno) Return)
            End Using
            Using frm As New Syvafen.Fenix.IRE.frmAutoOverovani() ' opened again and saved unchanged
                frm.Show()
                SDialogem(Sub() frm.cmuiUlozitIni.PerformClick(), Sub(okno) Return)
            End Using
            ' Assert.Contains on the lines needs one whole line equal to Provider=, followed by
            ' the enum's number, so the second save must not fall back to the default provider.
            Assert.Contains("Provider=" & CInt(SpojeniDb.ESupportedProviders.OleDb), File.ReadAllLines(SpojeniDb.IniFileName))
        Finally
            File.Delete(SpojeniDb.IniFileName)
        End Try
    End Sub

    <Fact>
    Public Sub SubscriberDetailForOneLoginSavesANewSubscriberWithThatUser()
        Dim p As PredplatitelNotifikaci = PredplatitelSeSubjektem()
        ' Opened for login ire_admin, so a new subscriber must be tied to that user's id 4201 from
        ' the constructor's fixture.
        Using frm As New FrmPredplatiteleNotifikaciDetail(p.Id, "ire_admin")
            frm.Show()
            frm.tsbNovy.PerformClick()
            frm.txtNazev.Text = "Nový odběratel"
            frm.txtEmail.Text = "novy@ire.test"
            frm.tsbUlozit.PerformClick()
        End Using
        Assert.Equal(4201, CInt(Scalar("SELECT id_uziv FROM ire_predplatitel WHERE email = 'novy@ire.test'")))
    End Sub

    <Fact>
    Public Sub DebtorCheckWithoutRecordReplacesAnEarlierPositiveState()
        ' Seeds a stored positive state, 7, with a date for the firm, which has no register
        ' record.
        Run("DELETE FROM poh_dluznik_ire WHERE id_dluznik = 4202",
            "INSERT INTO poh_dluznik_ire (id_dluznik, insolvencni_rejstrik_stav, insolvencni_rejstrik_datum) VALUES (4202, 7, '2025-01-01')")
        ' VB needs Call to run a member of a New expression as a statement.
        Call New Dluznik(4202).OveritVIsir()
        ' NEMÁ_ZÁPIS is stored as 0 and replaces the earlier 7 instead of leaving it.
        Assert.Equal(0, CInt(Scalar("SELECT insolvencni_rejstrik_stav FROM poh_dluznik_ire WHERE id_dluznik = 4202")))
    End Sub

    <Fact>
    Public Sub DetailsWithoutASubjectIgnoreTheChecksAndTheStatusDoubleClick()
        ' The double-click handlers are private, so they are found and invoked by reflection.
        Dim vazby = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Using ek As New FrmEkSubDetail(Nothing), dl As New FrmDluznikDetail(Nothing)
            ek.Show()
            dl.Show()
            ' Each action runs in turn with no subject loaded. An exception from any of them fails
            ' the test, and any message window it opens is closed unread.
            Assert.All(New Action() {Sub() ek.btnOveritISIR.PerformClick(), Sub() ek.btnOveritCrpDph.PerformClick(), Sub() dl.btnOveritISIR.PerformClick(),
                                     Sub() ek.GetType().GetMethod("txtStavIsir_DoubleClick", vazby).Invoke(ek, {Nothing, EventArgs.Empty}),
                                     Sub() dl.GetType().GetMethod("txtStavIsir_DoubleClick", vazby).Invoke(dl, {Nothing, EventArgs.Empty})},
                       Sub(akce) SDialogem(akce, Sub(okno) Return))
        End Using
    End Sub
End Class
