' Runs the main MDI window's lifecycle and handles its menu and toolbar commands. Load connects to
' the database first. It then records the login, restores window and bar visibility from the
' registry, and either starts named-pipe mode or shows the dashboard and connects the Connector.
' Activated and Shown finish setup once the window is visible, and Shown exits the application
' when it is unlicensed. Most toolbar buttons forward to the matching menu handler. Visibility
' toggles keep the menu item and its toolbar twins in sync and store "1" or "0" under the assembly
' name in the registry, which Load reads back.
Imports Syvafen.Fenix.IRE.Business
Imports Syvafen.Fenix.SpolecneKlient
Imports Syvafen.Fenix.SpolecneKlient.Data
Imports Syvafen.Fenix.SpolecneKlient.SpojeniDb
Imports Syvafen.Fenix.NamedPipesLibrary

Partial Public Class mdiMain
    Inherits Global.Syvafen.Fenix.SpolecneKlient.mdiPredek

#Region "Module-level variables/properties"

#End Region

    ''' <summary>
    ''' The order matters. ConnInfo must exist and its connection string must be given to
    ''' ConnectionKeeper before any step that reads the database: the logged-in person, the
    ''' structure check, the application lookup, the accounting period and the event log.
    ''' </summary>
    Private Sub mdiMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The leading backslash lets this be appended directly to the application directory below.
        ' For example, an abbreviation XYZ gives "<dir>\XYZ.chm".
        Dim HelpFileName As String = "\" & _zkratkaApp & ".chm"

        ' This flag makes mdiMain_Activated run its one-time block only on the first activation
        ' after load.
        mbFormIsLoaded = True

        checkIfFrameworkServicePackInstalled()

        ConnInfo = pripojit()

        ' When the connection fails, the form closes before any database work. FormClosed then
        ' skips saving the window state because ConnInfo is Nothing.
        If ConnInfo Is Nothing Then Me.Close() : Exit Sub

        ConnectionKeeper.SetConnStringIfEmpty(ConnInfo.ConnString, ConnInfo.Provider)

        Me.tssUzivatel.Text = ConnInfo.FxUzivatel
        Me.tssServerDb.Text = ConnInfo.Database & "@" & ConnInfo.Server

        Me.Show() ' all operations nad form must be proceeded after form is shown

        ' The logged-in person found here is later used for the login record, the admin check,
        ' per-user settings and the login-filtered subscriber list.
        PrihlasenaOsoba = PrihlasenaOsoba.DejPrihlasenouOsobu(ConnInfo.FxUzivatel)

        DatabaseChecker.OveritUpravitStruktury(ConnInfo)

        hlpProvider.HelpNamespace = My.Application.Info.DirectoryPath & HelpFileName

        MojeAplikace = Aplikace.DejAplikaci(_zkratkaApp)

        ' In named-pipe mode the window is shrunk to 40x20 and centred instead of restoring its
        ' saved layout. FormClosed also skips saving in this mode, so this small size is never
        ' stored.
        If _NamedPipesCmdStart Then
            Me.Width = 40
            Me.Height = 20

            Me.WindowState = FormWindowState.Normal
            Me.StartPosition = FormStartPosition.CenterParent

        Else
            FormStateSaver.Obnovit(Me)
        End If

        ' This publishes the start mode globally so code outside this form can see it.
        Nastaveni.Globalni.NamedPipesCmdStart = _NamedPipesCmdStart

        With My.Application.Info.Version
            ' The version is shown as major, two-digit minor and three-digit minor revision. For
            ' example, 5, 3 and 7 give "5.03.007". The login record below reuses this text, so
            ' this step must come first.
            tssVerze.Text = .Major & "." & Format(.Minor, "00") & "." & Format(.MinorRevision, "000")
            If _NamedPipesCmdStart Then
                ' mMdiText becomes the window title in mdiMain_Activated. mdiMain_Shown appends a
                ' warning to it for an unlicensed install.
                mMdiText = Nastaveni.Globalni.NazevAplikace
            Else
                mMdiText = Nastaveni.Globalni.NazevAplikace & ", verze " & tssVerze.Text
            End If

        End With

        ' Toolbar & StatusBar
        Me.tssObdobiUCA.Text = UcetniObdobi.VratUcetniObdobi(Me.ConnInfo.ConnString).ToString()

        UdalostList.ZapisUdalost("Přihlášen uživatel <" + PrihlasenaOsoba.UzivatelFx.Login + "> do IRE verze " + Me.tssVerze.Text, Business.Udalost.ETypUdalosti.Přihlášení)

        ' CBool turns the stored "1" or "0" string into True or False. "1" is passed as the
        ' fallback for the status bar, toolbar and window list, while the dashboard below falls
        ' back to "0".
        mnuShowStatus.Checked = CBool(Registr.CtiReg(My.Application.Info.AssemblyName, "ShowStatus", "1"))
        StatusStrip.Visible = mnuShowStatus.Checked
        mnuShowToolbar.Checked = CBool(Registr.CtiReg(My.Application.Info.AssemblyName, "ShowToolbar", "1"))
        ToolStrip.Visible = mnuShowToolbar.Checked

        mnuListaOtevrenychOken.Checked = CBool(Registr.CtiReg(My.Application.Info.AssemblyName, "ShowLOO", "1"))
        tsbListaOtevrenychOken.Checked = mnuListaOtevrenychOken.Checked
        tsbMnuListaOtevrenychOken.Checked = mnuListaOtevrenychOken.Checked
        ' The opened-windows strip starts hidden whatever the stored flag says. The flag only sets
        ' the check marks here, and AktualizovatOpenedWinsList handles the list later.
        tspOpenedWins.Visible = False

        mnuShowAktivniPozadi.Checked = CBool(Registr.CtiReg(My.Application.Info.AssemblyName, "ShowDashboard", "0"))
        tsbShowAktivniPozadi.Checked = mnuShowAktivniPozadi.Checked
        tsbMnuShowAktivniPozadi.Checked = mnuShowAktivniPozadi.Checked
        ' The license state is only read here. The application is not stopped until mdiMain_Shown,
        ' so the window can show the warning first.
        IsAppLicensed = IreLicenseState.Instance.IsApplicationLicensed()

        ' Aktualizace na webu
        If Registr.CtiPolicyReg("ZakazatWebAktualizace") = "1" Then
            ' A policy registry value of "1" hides the web-update menu item.
            meiAktualizaceNaWebu.Visible = False
        End If

        ' Named-pipe mode starts the pipe library and its timer instead of showing the dashboard
        ' and connecting the Connector. mdiMain_FormClosed still calls Connector.Disconnect in
        ' both modes.
        If _NamedPipesCmdStart Then
            mpStartPipeForClientAndServerLibrary()
            mTmrPipeForServerStarter.Enabled = True
        Else
            ShowHideDashboard(mnuShowAktivniPozadi.Checked)
            Connector.Connect(ConnInfo)
        End If

    End Sub

    Private Sub mdiMain_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        'only the 1st time
        If mbFormIsLoaded Then
            mbFormIsLoaded = False

            SetMdiMainHeaderText(mMdiText)

            ' In named-pipe mode the standard toolbar stays hidden. ToolStripMenuBtns takes its
            ' place and follows the same Show Toolbar setting, as in mnuShowToolbar_Click.
            If _NamedPipesCmdStart Then
                ToolStrip.Visible = False
                ToolStripMenuBtns.Visible = mnuShowToolbar.Checked
            End If
        End If
    End Sub

    Private Sub mdiMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Shown runs after Load has read IsAppLicensed. An unlicensed install gets a title warning
        ' and a critical message, and then the Connector is disconnected and the application
        ' exits.
        If Not IsAppLicensed Then
            SetMdiMainHeaderText(mMdiText & " !!! NELICENCOVANÁ INSTALACE !!!")
            MsgBox("POZOR - K provozování úlohy " & _zkratkaApp & " chybí licenční klíč!" & vbNewLine &
                   "Úloha bude ukončena ...", MsgBoxStyle.Critical, "Neplatná licence")

            Connector.Disconnect()
            Application.Exit()
        End If
    End Sub

    Private Shared Sub checkIfFrameworkServicePackInstalled()

        Dim fwServicePack As Integer

        ' Registry.GetValue returns "0" when the Increment value is absent and Nothing when the
        ' key is missing. CInt turns either into 0.
        fwServicePack = CInt(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\NET Framework Setup\NDP\v2.0.50727", "Increment", "0"))

    End Sub

    ''' <summary>
    ''' On close, the window state is saved only in normal mode with a live connection. A closing
    ''' event is logged only when ConnectionKeeper is set, and the application then disconnects and
    ''' exits.
    ''' </summary>
    Private Sub mdiMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        If Not _NamedPipesCmdStart AndAlso ConnInfo IsNot Nothing Then FormStateSaver.Ulozit(Me)

        If ConnectionKeeper.JeNastaven Then UdalostList.ZapisUdalost("Řádné ukončení programu", Business.Udalost.ETypUdalosti.Přihlášení)

        Connector.Disconnect()

        Application.Exit()
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles tmrTimerCas.Tick
        ' Called on each tick of tmrTimerCas. The date shows the day number, the full month name
        ' for the current culture and the year.
        Me.tssCas.Text = Format(Now, "HH:mm:ss")
        Me.tssDatum.Text = Format(Now, "d.MMMM yyyy")
    End Sub

    Private Sub mdiMain_MdiChildActivate(sender As Object, e As EventArgs) Handles Me.MdiChildActivate

        ' ActiveMdiChild is Nothing when no child is active, for example after the last one
        ' closes. In that case there is nothing to register.
        Dim newChild As Form = Me.ActiveMdiChild

        If newChild Is Nothing Then
            Exit Sub
        Else
            ' The Contains check keeps each child in ChildFormList only once. It also ensures
            ' ChildFormClosed is attached only once, even though this event fires on every
            ' reactivation.
            If Not ChildFormList.Contains(newChild) Then
                ChildFormList.Add(newChild)
                AddHandler newChild.FormClosed, AddressOf ChildFormClosed
            End If
            AktualizovatOpenedWinsList()
        End If

    End Sub

    Private Sub mdiMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Re-applying Fill keeps the dashboard covering the client area after the main window is
        ' resized.
        If _fDash IsNot Nothing Then
            _fDash.Dock = DockStyle.Fill
        End If
    End Sub

    '   uzivatelske menu
    'Evidence událostí
    Private Sub meiEvidenceUdalosti_Click(sender As System.Object, e As System.EventArgs) Handles meiEvidenceUdalosti.Click
        Me.ZobrazForm(frmUdalostiSeznam, False)
    End Sub
    'Nastaveni
    Private Sub meiNastrojeNastaveni_Click(sender As System.Object, e As System.EventArgs) Handles meiNastrojeNastaveni.Click
        Me.ZobrazForm(FrmNastaveni, True)
    End Sub
    Private Sub tsbNastaveni_Click(sender As System.Object, e As System.EventArgs) Handles tsbNastaveni.Click
        meiNastrojeNastaveni_Click(sender, e)
    End Sub

    '  Infomace o aplikaci
    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles meiHelpAbout.Click
        ' A new About form is created on every click, so its label is set before the form is
        ' shown.
        Dim fAbout As New frmAbout
        fAbout.lblNazevApp.Text = "IRE - Insolvenční rejstřík"
        Me.ZobrazForm(fAbout, True)
    End Sub
    Private Sub tspInfoOApl_Click(sender As System.Object, e As System.EventArgs) Handles tsbInfoOApl.Click
        AboutToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub tsbVybratMajitele_Click(sender As System.Object, e As System.EventArgs)
        VybratMajiteleToolStripMenuItem_Click(sender, e)
    End Sub
    Private Sub tsbUdalosti_Click(sender As System.Object, e As System.EventArgs)
        meiEvidenceUdalosti_Click(sender, e)
    End Sub
    Private Sub tsbMoznosti_Click(sender As System.Object, e As System.EventArgs)
        meiNastrojeNastaveni_Click(sender, e)
    End Sub

    Private Sub UživatelskáPříručkaToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles meiUzivatelskaPrirucka.Click
        Process.Start("https://docs.vendor.example/fenix/doc/cs/index.php?title=Insolven%C4%8Dn%C3%AD_rejst%C5%99%C3%ADk_-_U%C5%BEivatelsk%C3%A1_p%C5%99%C3%ADru%C4%8Dka")
    End Sub

    Private Sub WindowsMenu_Click(sender As Object, e As EventArgs) Handles WindowsMenu.Click
        ' Every item in the Window menu is enabled only while at least one MDI child is open.
        Dim mdiChildCount As Boolean = If(Me.MdiChildren.Length > 0, True, False)
        For Each item As ToolStripItem In WindowsMenu.DropDownItems
            item.Enabled = mdiChildCount
        Next
    End Sub

    'Help
    Private Sub HelpObsah_Click(sender As Object, e As EventArgs) Handles meiHelpObsah.Click
        Help.ShowHelp(Me, hlpProvider.HelpNamespace, HelpNavigator.TableOfContents)
    End Sub
    Private Sub HelpNovinky_Click(sender As Object, e As EventArgs) Handles meiHelpNovinky.Click

        ' The per-user SHOW_NEWS_OPTION value decides between the online release notes and the
        ' local help file. Val gives 0 for empty or non-numeric text, so those cases open the help
        ' file.
        If Val(SauUzivNastaveni.GetForUser(ConnInfo.ConnString, "SHOW_NEWS_OPTION", PrihlasenaOsoba.UzivatelFx.ID)) <> 0 Then
            ' The version folder is the major number followed by the two-digit minor. For example,
            ' 5.3 gives "503". The assembly name is lower-cased and trimmed for the path.
            Dim ver As String = My.Application.Info.Version.Major & Format(My.Application.Info.Version.Minor, "00")
            Dim app As String = LCase(Trim(My.Application.Info.AssemblyName))
            Process.Start("https://ftp.vendor.example/fenix/software/verze" & ver & "/" & app & "/" & app & "_ver.html")
        Else
            Help.ShowHelp(Me, hlpProvider.HelpNamespace)
        End If

    End Sub
    Private Sub HelpIndex_Click(sender As Object, e As EventArgs) Handles meiHelpIndex.Click
        Help.ShowHelp(Me, hlpProvider.HelpNamespace, HelpNavigator.Index)
    End Sub
    Private Sub HelpSearch_Click(sender As Object, e As EventArgs) Handles meiHelpSearch.Click
        Help.ShowHelp(Me, hlpProvider.HelpNamespace, HelpNavigator.Find)
    End Sub

    Private Sub tsbDokumentace_Click(sender As Object, e As EventArgs) Handles tsbDokumentace.Click
        UživatelskáPříručkaToolStripMenuItem1_Click(sender, e)
    End Sub
    Private Sub tsbHelpObsah_Click(sender As Object, e As EventArgs) Handles tsbHelpObsah.Click
        HelpObsah_Click(sender, e)
    End Sub

    Private Sub tsbWinUsporadat_Click(sender As Object, e As EventArgs) Handles tsbWinUsporadat.Click
        CascadeToolStripMenuItem_Click(sender, e)
    End Sub
    Private Sub tsbWinMinimalizovat_Click(sender As Object, e As EventArgs) Handles tsbWinMinimalizovat.Click
        VšeMinimalizovatToolStripMenuItem_Click(sender, e)
    End Sub
    Private Sub tsbWinObnovit_Click(sender As Object, e As EventArgs) Handles tsbWinObnovit.Click
        VšeObnovitToolStripMenuItem_Click(sender, e)
    End Sub
    Private Sub tsbWinZavritVse_Click(sender As Object, e As EventArgs) Handles tsbWinZavritVse.Click
        CloseAllToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub mnuListaOtevrenychOken_Click(sender As Object, e As EventArgs) Handles mnuListaOtevrenychOken.Click
        ' The menu item is the source here. Both toolbar buttons copy its state, and the choice is
        ' stored as "1" or "0" under ShowLOO.
        tsbListaOtevrenychOken.Checked = mnuListaOtevrenychOken.Checked
        tsbMnuListaOtevrenychOken.Checked = mnuListaOtevrenychOken.Checked

        Registr.PisReg(My.Application.Info.AssemblyName, "ShowLOO", CType(IIf(mnuListaOtevrenychOken.Checked, "1", "0"), String))
        AktualizovatOpenedWinsList()
    End Sub
    Private Sub tsbListaOtevrenychOken_Click(sender As Object, e As EventArgs) Handles tsbListaOtevrenychOken.Click
        ' This is the same sync as the menu handler, but the toolbar button is the source of the
        ' check state.
        mnuListaOtevrenychOken.Checked = tsbListaOtevrenychOken.Checked
        tsbMnuListaOtevrenychOken.Checked = tsbListaOtevrenychOken.Checked

        Registr.PisReg(My.Application.Info.AssemblyName, "ShowLOO", CType(IIf(mnuListaOtevrenychOken.Checked, "1", "0"), String))
        AktualizovatOpenedWinsList()
    End Sub

    Private Sub mnuShowToolbar_Click(sender As Object, e As EventArgs) Handles mnuShowToolbar.Click
        ' Named-pipe mode uses ToolStripMenuBtns instead of ToolStrip, matching the choice made in
        ' mdiMain_Activated.
        If _NamedPipesCmdStart Then
            ToolStripMenuBtns.Visible = mnuShowToolbar.Checked
        Else
            ToolStrip.Visible = mnuShowToolbar.Checked
        End If

        Registr.PisReg(My.Application.Info.AssemblyName, "ShowToolbar", CType(IIf(mnuShowToolbar.Checked, "1", "0"), String))
    End Sub

    Private Sub mnuShowStatus_Click(sender As Object, e As EventArgs) Handles mnuShowStatus.Click
        StatusStrip.Visible = mnuShowStatus.Checked
        Registr.PisReg(My.Application.Info.AssemblyName, "ShowStatus", CType(IIf(mnuShowStatus.Checked, "1", "0"), String))
    End Sub

    Private Sub mnuAktualizaceNaWebu_Click(sender As Object, e As EventArgs) Handles meiAktualizaceNaWebu.Click
        With My.Application.Info.Version
            ' This builds the same major plus two-digit minor folder name as HelpNovinky_Click.
            Process.Start("https://ftp.vendor.example/fenix/software/verze" & .Major.ToString() & .Minor.ToString("00") & "/GoToUpdates.html")
        End With
    End Sub

    Private Sub mnuUlohaRestart_Click(sender As Object, e As EventArgs) Handles meiUlohaRestart.Click
        ' The restart flag is set before the normal exit path runs.
        ApplicationConsoleStarter._Restartovat = True
        Me.ExitToolsStripMenuItem_Click(sender, e)
    End Sub

    Private Sub meiEkonomickeSubjekty_Click(sender As Object, e As EventArgs) Handles meiEkonomickeSubjekty.Click
        ZobrazForm(FrmEkSubjektySeznam, False)
    End Sub

    Private Sub meiStavyKonkursu_Click(sender As Object, e As EventArgs) Handles meiStavyKonkursu.Click
        ZobrazForm(frmStavyKonkursuSeznam, False)
    End Sub

    Private Sub meiAktualizaceDatZISIR_Click(sender As Object, e As EventArgs) Handles meiAktualizaceDatZISIR.Click
        Aktualizator.AktualizujLokalniDb()
    End Sub

    Private Sub meiCiselnikUdalostiISIR_Click(sender As Object, e As EventArgs) Handles meiCiselnikUdalostiISIR.Click
    End Sub

    Private Sub meiAutoOverovani_Click(sender As Object, e As EventArgs) Handles meiAutoOverovani.Click
        ' Only administrators may open this form. The server and database boxes are filled after
        ' ZobrazForm, on the form's default instance.
        If PrihlasenaOsoba.JeAdmin Then
            ZobrazForm(frmAutoOverovani, False)
            frmAutoOverovani.txtServer.Text = Me.ConnInfo.Server
            frmAutoOverovani.txtDatabase.Text = Me.ConnInfo.Database
        Else
            MsgBox("Automatické ověřování může nastavit pouze osoba s oprávněním Administrátor", vbOKOnly + vbExclamation, "Pozor")
        End If
    End Sub

    Private Sub tsbAutoOverovani_Click(sender As Object, e As EventArgs) Handles tsbAutoOverovani.Click
        meiAutoOverovani_Click(sender, e)
    End Sub

    Private Sub meiDluzniciPohledavek_Click(sender As Object, e As EventArgs) Handles meiDluzniciPohledavek.Click
        ZobrazForm(FrmDluznikSeznam, False)
    End Sub

    Private Sub tsbDluzniciPohledavek_Click(sender As Object, e As EventArgs) Handles tsbDluzniciPohledavek.Click
        meiDluzniciPohledavek_Click(sender, e)
    End Sub

    Private Sub meiWebovaAplikaceISIR_Click(sender As Object, e As EventArgs) Handles meiWebovaAplikaceISIR.Click
        Process.Start("https://isir.justice.cz/isir/common/index.do")
    End Sub

    Private Sub tspWebovaAplikaceISIR_Click(sender As Object, e As EventArgs) Handles tspWebovaAplikaceISIR.Click
        meiWebovaAplikaceISIR_Click(sender, e)
    End Sub

    Private Sub meiInsolvencniZakonNaWebu_Click(sender As Object, e As EventArgs) Handles meiInsolvencniZakonNaWebu.Click
        Process.Start("http://www.insolvencni-zakon.justice.cz/")
    End Sub

    Private Sub tspInsolvencniZakonNaWebu_Click(sender As Object, e As EventArgs) Handles tspInsolvencniZakonNaWebu.Click
        meiInsolvencniZakonNaWebu_Click(sender, e)
    End Sub



    Private Sub meiSystemoveInformace_Click(sender As Object, e As EventArgs) Handles meiSystemoveInformace.Click
        Dim fSI As New frmSysInfo
        Me.ZobrazForm(fSI, True)
    End Sub
    Private Sub tspSystemoveInformace_Click(sender As Object, e As EventArgs) Handles tspSystemoveInformace.Click
        meiSystemoveInformace_Click(sender, e)
    End Sub

    Private Sub tmrTimerDashboard_Tick(sender As Object, e As EventArgs) Handles tmrTimerDashboard.Tick
        If _fDash Is Nothing Then
            Exit Sub
        Else
            DashboardFiller.NaplnObsahDashboardu(_fDash)
        End If
    End Sub

    Private Sub mnuFormAktivovat_Click(sender As Object, e As EventArgs) Handles mnuFormAktivovat.Click
        ' _Form is the child window targeted by these window-list commands. Each command does
        ' nothing when no window is selected.
        If _Form Is Nothing Then
            Exit Sub
        Else
            _Form.WindowState = FormWindowState.Normal
            _Form.Focus()
        End If
    End Sub
    Private Sub mnuFormMinimalizovat_Click(sender As Object, e As EventArgs) Handles mnuFormMinimalizovat.Click
        If _Form Is Nothing Then
            Exit Sub
        Else
            _Form.WindowState = FormWindowState.Minimized
        End If
    End Sub
    Private Sub mnuFormObnovit_Click(sender As Object, e As EventArgs) Handles mnuFormObnovit.Click
        If _Form Is Nothing Then
            Exit Sub
        Else
            _Form.WindowState = FormWindowState.Normal
        End If
    End Sub
    Private Sub mnuFormMaximalizovat_Click(sender As Object, e As EventArgs) Handles mnuFormMaximalizovat.Click
        If _Form Is Nothing Then
            Exit Sub
        Else
            _Form.WindowState = FormWindowState.Maximized
        End If
    End Sub
    Private Sub mnuFormZavrit_Click(sender As Object, e As EventArgs) Handles mnuFormZavrit.Click
        If _Form Is Nothing Then
            Exit Sub
        Else
            ' The form is disposed, removed from ChildFormList and then the opened-windows list is
            ' redrawn, so the entry disappears at once.
            _Form.Dispose()
            ChildFormList.Remove(_Form)
            AktualizovatOpenedWinsList()
        End If
    End Sub
    Private Sub mnuFormZavritVse_Click(sender As Object, e As EventArgs) Handles mnuFormZavritVse.Click
        With ChildFormList
            ' The loop runs backwards so that removing an item never shifts one not yet visited.
            ' With three forms, i goes 2, 1, 0.
            For i As Integer = .Count - 1 To 0 Step -1
                .Item(i).Dispose()
                .Remove(.Item(i))
            Next
        End With

        ' The list is refreshed once after all children are gone rather than once per form.
        AktualizovatOpenedWinsList()
    End Sub

    Private Sub meiOvereniSubjektu_Click(sender As Object, e As EventArgs) Handles meiOvereniSubjektu.Click
        ' A new search form is created on each click and receives the help file path.
        Me.ZobrazForm(New frmNajdiSubjektyIsir(hlpProvider.HelpNamespace), False)
    End Sub
    Private Sub tsbOvereniSubjektu_Click(sender As Object, e As EventArgs) Handles tsbOvereniSubjektu.Click
        meiOvereniSubjektu_Click(sender, e)
    End Sub

    Private Sub meiPredplatiteleNotifikaci_Click(sender As Object, e As EventArgs) Handles meiPredplatiteleNotifikaci.Click
        Me.ZobrazForm(New UI.FrmPredplatiteleNotifikaciSeznam(), False)
    End Sub
    Private Sub tsbPredplatiteleNotifikaci_Click(sender As Object, e As EventArgs) Handles tsbPredplatiteleNotifikaci.Click
        meiPredplatiteleNotifikaci_Click(sender, e)
    End Sub

    Private Sub meiPredplatiteleProLogin_Click(sender As Object, e As EventArgs) Handles meiPredplatiteleProLogin.Click
        ' The subscriber list receives the logged-in user's login.
        Me.ZobrazForm(New UI.FrmPredplatiteleNotifikaciProLoginSeznam(PrihlasenaOsoba.UzivatelFx.Login), False)
    End Sub

    Private Sub tsbPredplatiteleProLogin_Click(sender As Object, e As EventArgs) Handles tsbPredplatiteleProLogin.Click
        meiPredplatiteleProLogin_Click(sender, e)
    End Sub

    Private Sub tsbEkonomickeSubjekty_Click(sender As Object, e As EventArgs) Handles tsbEkonomickeSubjekty.Click
        meiEkonomickeSubjekty_Click(sender, e)
    End Sub

    Private Sub tsbStavyKonkursu_Click(sender As Object, e As EventArgs) Handles tsbStavyKonkursu.Click
        meiStavyKonkursu_Click(sender, e)
    End Sub

    Private Sub meiSledovaneSubjekty_Click(sender As Object, e As EventArgs) Handles meiSledovaneSubjekty.Click
        Me.ZobrazForm(New UI.FrmSledovaneSubjektySeznam(), False)
    End Sub

    Private Sub tsbSledovaneSubjekty_Click(sender As Object, e As EventArgs) Handles tsbSledovaneSubjekty.Click
        meiSledovaneSubjekty_Click(sender, e)
    End Sub
    Private Sub tsbSeznamUdalosti_Click(sender As Object, e As EventArgs) Handles tsbSeznamUdalosti.Click
        meiEvidenceUdalosti_Click(sender, e)
    End Sub

    Private Sub mnuShowAktivniPozadi_Click(sender As Object, e As EventArgs) Handles mnuShowAktivniPozadi.Click
        ' The menu item is the source. Both toolbar twins copy its state before the dashboard is
        ' toggled and the choice is stored under ShowDashboard.
        tsbShowAktivniPozadi.Checked = mnuShowAktivniPozadi.Checked
        tsbMnuShowAktivniPozadi.Checked = mnuShowAktivniPozadi.Checked

        ShowHideDashboard(mnuShowAktivniPozadi.Checked)
        Registr.PisReg(My.Application.Info.AssemblyName, "ShowDashboard", CType(IIf(mnuShowAktivniPozadi.Checked, "1", "0"), String))
    End Sub
    Private Sub tsbShowAktivniPozadi_Click(sender As Object, e As EventArgs) Handles tsbShowAktivniPozadi.Click
        ' In named-pipe mode the button on ToolStripMenuBtns is the visible one, so its state is
        ' taken as the source.
        If _NamedPipesCmdStart Then
            mnuShowAktivniPozadi.Checked = tsbMnuShowAktivniPozadi.Checked
        Else
            mnuShowAktivniPozadi.Checked = tsbShowAktivniPozadi.Checked
        End If

        ShowHideDashboard(mnuShowAktivniPozadi.Checked)
        Registr.PisReg(My.Application.Info.AssemblyName, "ShowDashboard", CType(IIf(mnuShowAktivniPozadi.Checked, "1", "0"), String))
    End Sub
    Private Sub mnuSetAktivniPozadi_Click(sender As Object, e As EventArgs) Handles mnuSetAktivniPozadi.Click
        ' Dashboard settings can only be opened while the dashboard form exists. The call goes to
        ' the dashboard's own settings handler.
        If _fDash IsNot Nothing Then
            _fDash.btnSettings_Click(sender, e)
        Else
            MsgBox("Aktivní pozadí není zobrazeno", MsgBoxStyle.Information, "Upozornění")
        End If
    End Sub

    Private Sub mnuAgendovyList_Click(sender As Object, e As EventArgs) Handles mnuAgendovyList.Click

        'Late binding 
        Try
            ' The Connector is created by ProgID at run time. If that component cannot be created
            ' or its methods fail, control goes to the Catch block.
            Dim Connector = CreateObject("Syvafen.Fenix.OOU.Connector.Connector")

            ' The component is initialised with the current connection string, the application
            ' code and the Fenix user before its form is shown.
            Connector.InitializeSql(ConnectionKeeper.ConnString, "IRE", ConnInfo.FxUzivatel)

            Connector.ZobrazFormularAgendovehoListu(0, True)

        Catch ex As Exception
            Dim pom As String = ex.Message

            ' The search ignores case. For a missing-permission error, only the message from the
            ' matching phrase onward is shown as an access-denied warning.
            Dim pos As Integer = InStr(LCase(pom), "uživatel nemá nastavena oprávnění")

            ' Any other failure is raised again as a new Exception carrying the same message.
            If pos > 0 Then
                pom = Mid(pom, pos)
                MsgBox(pom, vbExclamation, "Přístup odepřen")
            Else
                'pokud by nebyl nalinkovan OOU
                Throw New Exception(ex.Message)
            End If
        End Try

    End Sub
End Class
