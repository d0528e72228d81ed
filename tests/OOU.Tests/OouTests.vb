Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Syvafen.Fenix.NamedPipesLibrary.Models
Imports Syvafen.Fenix.OOU
Imports Syvafen.Fenix.OOU.Business
Imports Syvafen.Fenix.OOU.Business.DB
Imports Syvafen.Fenix.OOU.Connector
Imports Syvafen.Fenix.SpolecneKlient
Imports Syvafen.Fenix.VaultClient
Imports Xunit


' Runs against the MariaDB that db/start.sh starts; under a display (xvfb-run). Sheet 4601, owner 46000001 and
' legislation 4601 are this file's; the sample register of db/056_oou.sql (users admin/ctenar) is read only.
Public Class OouTests
    Implements IDisposable
    ''' <summary>
    ''' One connection string serves the test's own OleDb helpers, the component start and the vault
    ''' session; the launcher test appends user and authentication keys to it.
    ''' </summary>
    Private Const ConnString As String = "Provider=SQLOLEDB.1;Persist Security Info=True;Data Source=(local);Initial Catalog=fenix;User ID=fenix;Password=fenix"

    ''' <summary>
    ''' Uklid runs first so that rows left by an aborted run don't collide with the fixed ids
    ''' inserted next. The inserts give sheet 4601 a link to legal basis 1, an archive row with
    ''' period 10, an owner and a legislation entry. The client is then started as a component for
    ''' admin, the login the save tests later expect in login_uziv.
    ''' </summary>
    Public Sub New()
        Uklid()
        Run("INSERT INTO oou_agendovy_list (id, prefix_aplikace, prefix_modulu, nazev_al, je_ou_z_rozsudku) VALUES (4601, 'VOL', 'T46', 'Test OOU', 0)",
            "INSERT INTO oou_opravnenost_zpracovani (id, id_agendovy_list, id_cis_pravni_zaklad) VALUES (4601, 4601, 1)",
            "INSERT INTO oou_archivace (id, id_agendovy_list, doba_archivace, popis, skart_znak, aktivni) VALUES (4601, 4601, 10, 'Test', 'S', 1)",
            "INSERT INTO majitel (ico, nazev_org, naz_org) VALUES (46000001, 'Testovací majitel', 'Testovací majitel')",
            "INSERT INTO oou_cis_legislativa (id, kod, nazev) VALUES (4601, '1/2000', 'Testovací zákon')")
        FenixClient.Instance.StartAsComponent(ConnString, "OOU", "admin")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Uklid()
    End Sub

    ''' <summary>
    ''' Link rows of sheet 4601 are deleted before the sheet row itself. The change stamp in the
    ''' spolecne schema and the connector's log under task T46 are cleared as well. Rows of
    ''' oou_listinna_podoba_ou belong to the sample register, so they are only unlinked and not
    ''' deleted.
    ''' </summary>
    Private Shared Sub Uklid()
        Dim links = {"oou_opravnenost_zpracovani", "oou_pr_ucel_zpracovani", "oou_pr_kategorie_ou_zvlastni", "oou_pr_aglist_ou_atribut",
                     "oou_pr_aglist_su_role", "oou_pr_al_zdroj_dat", "oou_pr_al_prijemce_dat", "oou_archivace", "oou_subjekt_al"}
        For Each t In links
            Run("DELETE FROM " & t & " WHERE id_agendovy_list = 4601")
        Next
        Run("DELETE FROM oou_agendovy_list WHERE id = 4601", "DELETE FROM oou_subjekt WHERE ico_majitel = 46000001",
            "DELETE FROM spolecne.oou_zmena_majitel_subjekt WHERE ico_majitel = 46000001", "DELETE FROM majitel WHERE ico = 46000001",
            "DELETE FROM oou_cis_legislativa WHERE id = 4601", "DELETE FROM sau_logfenix WHERE uloha = 'T46'",
            "UPDATE oou_listinna_podoba_ou SET id_agendovy_list = NULL WHERE id_agendovy_list = 4601")
    End Sub

    ''' <summary>
    ''' Each call opens its own connection and runs the statements in the given order without a
    ''' transaction; an exception stops the remaining statements and leaves the earlier ones
    ''' applied.
    ''' </summary>
    Private Shared Sub Run(ParamArray prikazy As String())
        Using cn As New OleDbConnection(ConnString)
            cn.Open()
            For Each sql As String In prikazy
                Using cmd As New OleDbCommand(sql, cn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row as Object; callers turn it into a number with
    ''' Convert, whatever numeric type the provider hands back.
    ''' </summary>
    Private Shared Function Scalar(sql As String) As Object
        Using cn As New OleDbConnection(ConnString)
            cn.Open()
            Using cmd As New OleDbCommand(sql, cn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The second load needs the row found by the first, so the order is fixed: the list of sheets,
    ''' then sheet 4601's edit data (link tables with their check_aglist ticks, archive rows) into
    ''' the same dataset.
    ''' </summary>
    Private Shared Function NactiList(dts As DtsAgendoveListy) As DtsAgendoveListy.AgendoveListyRow
        Dim dtm As New DtmAgendoveListy()
        dtm.NactiAgendoveListy(dts)
        Dim row = dts.AgendoveListy.FindByIdAgendovyList(4601)
        dtm.NactiDataEditaceAgendovehoListu(row, dts)
        Return row
    End Function

    <Fact>
    Public Sub LauncherStartConnectsQuietlyAndKeepsThePipePort()
        Dim vault As New SessionVaultClientCom()
        ' A one-byte lock on a shared temp file keeps this test from using the vault at the same
        ' time as other test processes. Lock throws IOException while another holder has the byte,
        ' so the loop retries every 100 ms. Closing the stream at the end of Using releases the
        ' lock.
        Using turn As New FileStream(Path.Combine(Path.GetTempPath(), "Syvafen.Fenix.Vault.tests"), FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
            Do
                Try
                    turn.Lock(0, 1)
                    Exit Do
                Catch ex As IOException
                    Thread.Sleep(100)
                End Try
            Loop
            Try
                ' The arguments mimic a launcher start: pipe prefix with port, session id, action,
                ' owner number and application name. The checks below show the owner number ending
                ' up in IcoMajitele and the name in AppName.
                Dim id As String = vault.CreateSession(ConnString & ";Fenix User=admin;Fenix Auth=OsobniCertifikat", 60, "")
                Assert.True(FenixClient.Instance.StartAsApplication_Pripojeni({"-nppx5000", id, "EditaceAl", "78000000", "VOL"}))
                Assert.True(FenixClient.Instance.IsOouCalledFromLauncher)
                Assert.True(FenixClient.Instance.IsShowAlFromVB6)
                Assert.Equal(78000000.0, FenixClient.Instance.IcoMajitele)
                Assert.Equal("VOL", FenixClient.Instance.AppName)
                ' Starting rewrites the process arguments so that the pipe argument becomes
                ' -px5000; they are read through the private static Arguments property.
                Dim args = CType(GetType(Starter.CommandLine).GetProperty("Arguments", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), ReadOnlyCollection(Of String))
                Assert.Equal("-px5000", args(0))

                ' The launcher's side of the pipes: the window reports itself, sends its title and closes on request.
                Dim heard As New List(Of String)
                Dim launcherClient As New NamedPipeClient()
                ' The handler answers Success only to MDIForm_Load and OK to every other message.
                ' The list is locked because the pipe callback need not run on the test's thread.
                AddHandler launcherClient.RetrivePipeCommand, Function(text)
                                                                  SyncLock heard
                                                                      heard.Add(text)
                                                                  End SyncLock
                                                                  Return If(text = "MDIForm_Load", "Success", "OK")
                                                              End Function
                launcherClient.CreateClientIn("OOU", "S", -1)
                Dim launcherServer As New NamedPipeServer()
                launcherServer.SetName("OOU", "M", -1)
                Using frm As New FrmMain()
                    frm.Show()
                    ' Xvfb has no window manager to activate the window; do what activation does.
                    GetType(Form).GetMethod("OnActivated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {EventArgs.Empty})
                    Pumpuj(Function() heard.Contains("MainWindowTitle=Ochrana osobních údajů"))
                    ' The unload request goes out through the launcher's server. The wait needs
                    ' both the reply task to finish and the message to have been heard; after that
                    ' the form must be hidden.
                    Dim odpoved = launcherServer.SendWithResponse("MDIForm_Unload")
                    Pumpuj(Function() odpoved.IsCompleted AndAlso heard.Contains("MDIForm_Unload"))
                    Assert.False(frm.Visible)
                End Using
                launcherClient.CancelClientPipe(True)
                ' Distinct removes repeats, so what is checked is the order of first arrival:
                ' load, title, unload.
                Assert.Equal({"MDIForm_Load", "MainWindowTitle=Ochrana osobních údajů", "MDIForm_Unload"}, heard.Distinct().ToArray())

                ' A session verified only by password is refused: the program then shows nothing.
                id = vault.CreateSession(ConnString & ";Fenix User=admin;Fenix Auth=Uspechoren", 60, "")
                Assert.False(FenixClient.Instance.StartAsApplication_Pripojeni({"-nppx5000", id, "TiskAl", "78000000", "VOL"}))
            Finally
                ' Clearing the process arguments and shutting the vault server in Finally keeps
                ' later tests from inheriting the launcher start.
                Starter.CommandLine.SetProcessArguments(Nothing)
                vault.ShutdownServer()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Processes window messages every 50 ms until the condition holds or 15 seconds pass. A
    ''' timeout does not fail here, so the assertions that follow report it.
    ''' </summary>
    Private Shared Sub Pumpuj(hotovo As Func(Of Boolean))
        Dim konec = DateTime.Now.AddSeconds(15)
        While Not hotovo() AndAlso DateTime.Now < konec
            Application.DoEvents()
            Thread.Sleep(50)
        End While
    End Sub

    <Fact>
    Public Sub SheetDetailsLoadWithTheirLinksTicked()
        Dim dts As New DtsAgendoveListy()
        Dim row = NactiList(dts)
        Assert.Equal("Test OOU", row.nazev_AL)
        Assert.Equal("Volby", row.nazev_apl)
        ' Of the three legal bases in the register, only basis 1, the one linked by the
        ' constructor, is ticked.
        Assert.Equal({1}, dts.CisOpravnenostZpracovaniAgenda.Where(Function(r) r.check_aglist).Select(Function(r) r.id_cis_pravni_zaklad).ToArray())
        Assert.Equal(3, dts.CisOpravnenostZpracovaniAgenda.Count)
        ' The dialog splits the subject roles by these filters.
        Assert.Equal(2, New DataView(dts.CisSuRoleAgenda, "je_z_pohledu_obcana = 0", "", DataViewRowState.CurrentRows).Count)
        ' Single: the constructor inserted exactly one archive row, with period 10.
        Dim archiv = dts.ArchivaceAgenda.Single()
        Assert.True(archiv.check_aglist)
        Assert.Equal(10, archiv.doba_archivace)
    End Sub

    <Fact>
    Public Sub SavingASheetWritesItsLinksArchiveAndChangeStamp()
        Dim dts As New DtsAgendoveListy()
        Dim row = NactiList(dts)
        dts.CisOpravnenostZpracovaniAgenda.Single(Function(r) r.id_cis_pravni_zaklad = 1).check_aglist = False
        dts.CisOpravnenostZpracovaniAgenda.Single(Function(r) r.id_cis_pravni_zaklad = 2).check_aglist = True
        dts.CisZdrojDatAgenda.Single(Function(r) r.id_typ_zdroj_dat = 3).check_aglist = True
        dts.CisZdrojDatAgenda.Single(Function(r) r.id_typ_zdroj_dat = 3).popis = "Dodavatel"
        dts.CisListinnaPodobaOuAgenda.Single(Function(r) r.id_listinna_podoba_ou = 2).check_aglist = True
        dts.ArchivaceAgenda.Single().Delete()
        ' Id 0 marks the archive row as new; it reads back as description Nový, period 3, shred
        ' mark Z.
        dts.ArchivaceAgenda.AddArchivaceAgendaRow(0, 4601, 3, "Z", "Nový", True)
        row.tech_bezpecnost_opatreni = "Šifrování"
        row.je_ou_z_rozsudku = True

        Dim dtm As New DtmAgendoveListy()
        dtm.UlozAgendovyList(row, dts)

        row = NactiList(dts)
        Assert.Equal({2}, dts.CisOpravnenostZpracovaniAgenda.Where(Function(r) r.check_aglist).Select(Function(r) r.id_cis_pravni_zaklad).ToArray())
        Assert.Equal("Dodavatel", dts.CisZdrojDatAgenda.Single(Function(r) r.check_aglist).popis)
        Assert.True(dts.CisListinnaPodobaOuAgenda.Single(Function(r) r.id_listinna_podoba_ou = 2).check_aglist)
        Assert.Equal("Nový 3Z", String.Join(" ", dts.ArchivaceAgenda.Select(Function(r) r.popis & " " & r.doba_archivace & r.skart_znak)))
        Assert.Equal("Šifrování", row.tech_bezpecnost_opatreni)
        Assert.True(row.je_ou_z_rozsudku)
        ' The save stamps the row with the login started in the constructor and sets a change
        ' time.
        Assert.Equal("admin", row.login_uziv)
        Assert.False(row.Isdatumcas_zmenyNull())
    End Sub

    <Fact>
    Public Sub EditDialogSavesATickedLegalBasisOnOk()
        Dim dts As New DtsAgendoveListy()
        Dim row = NactiList(dts)
        Using dlg As New UI.DlgEditAgendovyListNew()
            dlg.PriznakyAL.ZobrazitAL = True
            dlg.PriznakyAL.EditovatAlVse = True
            dlg.SetData(dts, row)
            dlg.Show()
            Application.DoEvents()
            ' The grid for legal bases is found among the dialog's private fields by its
            ' DataMember; the rows are then edited through the DataGridView inside it.
            Dim gc = dlg.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).Select(Function(f) f.GetValue(dlg)).OfType(Of DevExpress.XtraGrid.GridControl)().
                Single(Function(g) g.DataMember = "CisOpravnenostZpracovaniAgenda")
            Dim grid = gc.Controls.OfType(Of DataGridView)().Single()
            Dim radek = grid.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(1).Value) = "Souhlas subjektu údajů")
            grid.Focus()
            grid.CurrentCell = radek.Cells(0)
            radek.Cells(0).Value = True
            ' Moving focus to OK before clicking ends the cell edit, so the tick reaches the
            ' dataset before the save.
            dlg.Controls.Find("btnOk", True).Single().Focus()
            CType(dlg.Controls.Find("btnOk", True).Single(), Button).PerformClick()
            dlg.Close()
        End Using
        ' Two links are expected: basis 1 from the constructor and the row just ticked.
        Assert.Equal(2L, Convert.ToInt64(Scalar("SELECT COUNT(*) FROM oou_opravnenost_zpracovani WHERE id_agendovy_list = 4601")))
    End Sub

    <Fact>
    Public Sub AFailedSaveRollsBackTheLinksAlreadyWritten()
        Dim dts As New DtsAgendoveListy()
        Dim row = NactiList(dts)
        ' Basis 3 is ticked, and the new archive row's shred mark is too long for its column, so
        ' the save fails after the links have been written. The count staying at 1 shows that the
        ' written link was rolled back.
        dts.CisOpravnenostZpracovaniAgenda.Single(Function(r) r.id_cis_pravni_zaklad = 3).check_aglist = True
        dts.ArchivaceAgenda.AddArchivaceAgendaRow(0, 4601, 1, "ZZZ", "příliš dlouhý skartační znak", True)
        Assert.ThrowsAny(Of Exception)(Sub() Call New DtmAgendoveListy().UlozAgendovyList(row, dts))
        Assert.Equal(1L, Convert.ToInt64(Scalar("SELECT COUNT(*) FROM oou_opravnenost_zpracovani WHERE id_agendovy_list = 4601")))
    End Sub

    <Fact>
    Public Sub WithoutALicenceRecordTheSheetListShowsNothing()
        ' With no licence record, GetLicensedModules returns an empty string, and the sheet list
        ' form binds no rows.
        Assert.Equal("", New DtmAgendoveListy().GetLicensedModules())
        Using frm As New UI.FrmAgendoveListy()
            frm.Show()
            Application.DoEvents()
            Dim bs = CType(GetType(UI.FrmAgendoveListy).GetField("agendoveListyBindingSource", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), BindingSource)
            Assert.Equal(0, bs.Count)
        End Using
    End Sub

    <Fact>
    Public Sub OwnersOfficerIsSavedAndTheChangeStampedInSpolecne()
        ' The first save inserts the new subject (id 0, type 5) and the second updates it after
        ' the phone change. Reloading checks the stored fields and that the owner's change stamp
        ' now names admin.
        Dim dts As New DtsMajitelKonfig()
        Dim dtm As New DtmMajitelKonfig()
        dtm.NactiPrehledMajiteluSubjektu(dts)
        Dim majitel = dts.MajitelSubjektZmena.FindByico(46000001D)
        ' Before any save, the owner has no change stamp with a user.
        Assert.True(majitel.Islogin_uzivNull())
        Dim poverenec = dts.Subjekty.NewSubjektyRow()
        poverenec.id = 0 : poverenec.ico_majitel = 46000001D : poverenec.id_typ_subjektu = 5
        poverenec.kontakt_jmeno = "Eva" : poverenec.kontakt_prijmeni = "Malá" : poverenec.kontakt_email = "eva@test.example"
        dts.Subjekty.AddSubjektyRow(poverenec)
        dtm.UlozKonfiguraciSubjektuMajitele(majitel, dts.Subjekty)

        poverenec.kontakt_telefon = "123"
        dtm.UlozKonfiguraciSubjektuMajitele(majitel, dts.Subjekty)

        dtm.NactiPrehledMajiteluSubjektu(dts)
        Dim ulozeny = dts.Subjekty.Single(Function(r) r.ico_majitel = 46000001D)
        Assert.Equal("Eva|Malá|123", ulozeny.kontakt_jmeno & "|" & ulozeny.kontakt_prijmeni & "|" & ulozeny.kontakt_telefon)
        Assert.Equal("admin", dts.MajitelSubjektZmena.FindByico(46000001D).login_uziv)
    End Sub

    <Fact>
    Public Sub ControllerOfASheetIsSavedAndNamedAfterTheOwnerItPoints()
        Dim majitele As New DtsMajitelKonfig()
        Call New DtmMajitelKonfig().NactiPrehledMajiteluSubjektu(majitele)
        Dim dts As New DtsAgendoveListyKonfig()
        Dim dtm As New DtmAgendoveListyKonfig()
        dtm.NactiAgendoveListy(dts, majitele.MajitelSubjektZmena.FindByico(46000001D))
        Dim spravce = dts.SubjektyAgenda.NewSubjektyAgendaRow()
        spravce.id_agendovy_list = 4601 : spravce.id = 0 : spravce.ico_majitel = 46000001D : spravce.id_typ_subjektu = 1
        spravce.subjekt_ico_majitel = 78000000D
        dts.SubjektyAgenda.AddSubjektyAgendaRow(spravce)
        dtm.UlozKonfiguraciSubjektyAgendaMajitel(dts.AgendoveListy.FindByIdAgendovyList(4601), dts.SubjektyAgenda)

        dtm.NactiAgendoveListy(dts, majitele.MajitelSubjektZmena.FindByico(46000001D))
        Dim ulozeny = dts.SubjektyAgenda.Single()
        Assert.Equal("Správce", ulozeny.typ_subjektu_nazev)
        Assert.Equal("Obec Vzorová", ulozeny.jeden_subjekt_nazev)
        Assert.Equal(4601, ulozeny.id_agendovy_list)
    End Sub

    <Fact>
    Public Sub AfterAFailedSubjectSaveTheNextSaveStillInsertsEveryNewSubject()
        Dim majitele As New DtsMajitelKonfig()
        Dim dtmMajitel As New DtmMajitelKonfig()
        dtmMajitel.NactiPrehledMajiteluSubjektu(majitele)
        Dim majitel = majitele.MajitelSubjektZmena.FindByico(46000001D)
        For Each typ In {1, 5}
            Dim r = majitele.Subjekty.NewSubjektyRow()
            r.id = 0 : r.ico_majitel = 46000001D : r.id_typ_subjektu = typ : r.kontakt_email = If(typ = 1, "spravce@test.example", New String("e"c, 60))
            majitele.Subjekty.AddSubjektyRow(r)
        Next
        Assert.ThrowsAny(Of Exception)(Sub() dtmMajitel.UlozKonfiguraciSubjektuMajitele(majitel, majitele.Subjekty))
        majitele.Subjekty.Single(Function(r) r.ico_majitel = 46000001D AndAlso r.id_typ_subjektu = 5).kontakt_email = "eva@test.example"
        dtmMajitel.UlozKonfiguraciSubjektuMajitele(majitel, majitele.Subjekty)
        Assert.Equal(2L, Convert.ToInt64(Scalar("SELECT COUNT(*) FROM oou_subjekt WHERE ico_majitel = 46000001")))

        Dim dts As New DtsAgendoveListyKonfig()
        Dim dtm As New DtmAgendoveListyKonfig()
        dtm.NactiAgendoveListy(dts, majitel)
        For Each typ In {1, 2}
            Dim r = dts.SubjektyAgenda.NewSubjektyAgendaRow()
            r.id_agendovy_list = 4601 : r.id = 0 : r.ico_majitel = 46000001D : r.id_typ_subjektu = typ
            r.kontakt_email = If(typ = 1, "spravce@test.example", New String("e"c, 60))
            dts.SubjektyAgenda.AddSubjektyAgendaRow(r)
        Next
        Assert.ThrowsAny(Of Exception)(Sub() dtm.UlozKonfiguraciSubjektyAgendaMajitel(dts.AgendoveListy.FindByIdAgendovyList(4601), dts.SubjektyAgenda))
        dts.SubjektyAgenda.Single(Function(r) r.id = 0 AndAlso r.id_typ_subjektu = 2).kontakt_email = "zpracovatel@test.example"
        dtm.UlozKonfiguraciSubjektyAgendaMajitel(dts.AgendoveListy.FindByIdAgendovyList(4601), dts.SubjektyAgenda)
        Assert.Equal(2L, Convert.ToInt64(Scalar("SELECT COUNT(*) FROM oou_subjekt_al WHERE id_agendovy_list = 4601")))
    End Sub

    <Fact>
    Public Sub LegislationCodeIsSavedAsTextWithTheUser()
        Dim dts As New DtsCiselniky()
        Dim dtm As New DtmCiselniky()
        dtm.NactiCisLegislativa(dts.CisLegislativa)
        dts.CisLegislativa.FindByid(4601).kod = "679/2016"
        dtm.UpdateCisLegislativa(dts)
        dtm.NactiCisLegislativa(dts.CisLegislativa)
        Assert.Equal("679/2016", dts.CisLegislativa.FindByid(4601).kod)
        Assert.Equal(1, Convert.ToInt32(Scalar("SELECT id_uzivatel FROM oou_cis_legislativa WHERE id = 4601")))
    End Sub

    <Theory>
    <InlineData("admin", True)>
    <InlineData("ctenar", False)>
    Public Sub CodeListsOpenOnlyWithPermission550(login As String, povoleno As Boolean)
        ' Restarts the component with the given login. The menu item is enabled only for the login
        ' allowed by the theory data, yet PerformClick is issued in both cases and the list must
        ' still open with the test entry.
        FenixClient.Instance.StartAsComponent(ConnString, "OOU", login)
        Using frm As New FrmMain()
            frm.Show()
            Dim polozka = CType(GetType(FrmMain).GetField("mniCisLegislativa", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), DevExpress.XtraBars.BarItem)
            Assert.Equal(povoleno, polozka.Enabled)
            polozka.PerformClick()
            Application.DoEvents()
            Dim seznam = frm.MdiChildren.OfType(Of UI.Ciselniky.FrmCisLegislativa)().Single()
            Assert.Contains("Testovací zákon", ListRows(seznam))
        End Using
    End Sub

    ''' <summary>
    ''' Joins each bound row's values with ; and the rows with |, so Contains finds the legislation
    ''' name in any column.
    ''' </summary>
    Private Shared Function ListRows(frm As Form) As String
        Dim bs = CType(GetType(UI.FrmSeznam).GetField("seznamBindingSource", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), BindingSource)
        Return String.Join("|", bs.Cast(Of DataRowView)().Select(Function(r) String.Join(";", r.Row.ItemArray)))
    End Function

    <Fact>
    Public Sub HostInitializesTheConnectorAndIsToldWhyItCannot()
        Dim oou As New Global.Syvafen.Fenix.OOU.Connector.Connector()
        ' InitializeSql writes a log row under task T46, whose login comes back padded with one
        ' space. A connection string naming the catalog neni must throw with the connector's tag
        ' in the message.
        oou.InitializeSql(ConnString, "T46", "admin")
        Assert.True(oou.Initialized)
        Assert.Equal("admin ", Convert.ToString(Scalar("SELECT login_uziv FROM sau_logfenix WHERE uloha = 'T46' ORDER BY klic DESC LIMIT 1")))
        Dim ex = Assert.ThrowsAny(Of Exception)(Sub() oou.InitializeSql(ConnString.Replace("fenix;User", "neni;User"), "T46", "admin"))
        Assert.Contains("<OouConnector>", ex.Message)
    End Sub

    <Fact>
    Public Sub ReportOfASheetFillsItsFields()
        Dim majitele As New DtsMajitelKonfig()
        Call New DtmMajitelKonfig().NactiPrehledMajiteluSubjektu(majitele)
        Dim dts As New DtsAgendoveListy()
        ' Mono's shell has no "Open" verb for an RTF file: the viewer's refusal comes back in the code's own message box.
        Okna(Sub() Reports.Reports.UkazAgendovyListRTF(majitele.MajitelSubjektZmena.FindByico(78000000D), NactiList(dts), "VOL"))
        ' The report is written to a fixed temporary file name, so the test can read its filled
        ' fields even though opening the file with the shell fails.
        Assert.Contains("Test OOU", File.ReadAllText(Path.Combine(Path.GetTempPath(), "AgendovyList_vysl.rtf")))
    End Sub
End Class
