' Extends the main MDI window with a link to an external command process over a pair of named
' pipes, a rights-checked print action, and the toolbar buttons.
' mpStartPipeForClientAndServerLibrary creates a client pipe and a server pipe, sends a load
' message and sets mbNamedPipesCmdIsStarted only when the reply is "Success". SetMdiMainHeaderText
' waits on that flag before forwarding the window title. When the form closes,
' CloseNamedPipesCmdConnection clears the flag, sends an unload message and drops both pipes. Each
' toolbar button's Click reuses the matching menu handler, and its MouseEnter/MouseLeave pair
' shows and clears one shared ToolTip.
Imports System.Threading
Imports Syvafen.Fenix.IRE.Business
Imports Syvafen.Fenix.SpolecneKlient
Imports Syvafen.Fenix.SpolecneKlient.Data
Imports Syvafen.Fenix.SpolecneKlient.SpojeniDb
Imports Syvafen.Fenix.SpolecneKlient.Utils.ExtensionMethods

#Region " VB: Documentation Comments - Items "
' _NamedPipesCmdStart: promenna pouzita pro vytvoreni pripojeni mezi IREKEY /IRE a CMDIRE.exe
' m_PipeForClientLibrary: promenna pro predavani informaci z Cmd.exe do IRE a pri spusteni z Cmd.exe se nastavi hodnota _NamedPipesCmdStart na True
' mnuShowAktivniPozadi: nabídka zobrazení pozadí MDIchild formě (pokud je zaškrtnutá) nebo ne
' ToolTip: nápověda v bublině
' ConnInfo: conection info
Imports Syvafen.Fenix.IRE.UI
#End Region


Partial Public Class mdiMain
    Inherits mdiPredek

#Region " Declarations: Items for CmdIRE "

#End Region

#Region " Functions: Items for CmdIRE "
    ''' <summary>
    ''' Runs the print only when Nastaveni.SAU reports function 502 as enabled for the current user;
    ''' otherwise it shows a warning box and does nothing else.
    ''' </summary>
    Private Sub mnuTiskAgendovehoListu_Click(sender As Object, e As EventArgs) Handles mnuTiskAgendovehoListu.Click
        Try
            ' Tisk Agendoveho listu
            If Nastaveni.SAU.JeAktivovanaFunkceProUzivatele(ConnInfo.FxUzivatel, 502) Then
                ' CreateObject builds the connector late-bound by its ProgID, so objDocs is typed
                ' Object and its method names are resolved only at run time; a missing
                ' registration or a mismatched method surfaces as an exception at click time, not
                ' at compile time.
                Dim objDocs = CreateObject("Syvafen.Fenix.OOU.Connector.Connector")
                ' The connector is initialised with the shared connection string, the literal
                ' "IRE" and the current user, and this must happen before the display call on the
                ' next line.
                objDocs.InitializeSql(ConnectionKeeper.ConnString, "IRE", ConnInfo.FxUzivatel)
                objDocs.ZobrazTiskAgendovehoListu(0)
            Else
                ' Chr(160) is a non-breaking space, which keeps the exclamation mark on the same
                ' line as the last word when the message box wraps the text.
                MsgBox("Uživatel nemá nastaveno oprávnění pro tisk agendového listu" & Chr(160) & "!", vbExclamation + vbOKOnly, "Přístup odepřen")
            End If
        Catch ex As Exception
            ' Only the message is carried over, so the original exception type, inner exception
            ' and stack trace are lost before the new exception leaves the click handler.
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Handles text that arrives on the client pipe and returns a string as the handler's answer.
    ''' "MDIForm_Unload" closes this form, which raises Closed and so runs
    ''' CloseNamedPipesCmdConnection, and the handler answers "Error". Any other text is shown in a
    ''' modal message box, and "OK - z klienta" is returned only after the user dismisses it.
    ''' </summary>
    Private Function m_PipeForClientLibrary_RetrivePipeCommand(Text As String) As String Handles m_PipeForClientLibrary.RetrivePipeCommand
        If Text = "MDIForm_Unload" Then
            Me.Close() 'Unload Me
            Return "Error"
        Else
            MsgBox(Text)
            Return "OK - z klienta"
        End If
    End Function

    ''' <summary>
    ''' Every close of the main form goes through the pipe teardown; when the application was not
    ''' started over the pipes, that call finds _NamedPipesCmdStart False and does nothing.
    ''' </summary>
    Private Sub mdiMain_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        CloseNamedPipesCmdConnection()
    End Sub

    ''' <summary>
    ''' Public so code other than the Closed handler can also end the link. Each pipe field is set
    ''' to Nothing after use, so a second call skips both pipes and only repeats the wait loop. Any
    ''' exception during teardown is caught and discarded, so closing continues even if the other
    ''' side is gone.
    ''' </summary>
    Public Sub CloseNamedPipesCmdConnection()
        Try
            If _NamedPipesCmdStart Then
                ' Uzavření spojení s CmdIRE.exe
                mbNamedPipesCmdIsStarted = False
                If m_PipeForServerLibrary IsNot Nothing Then
                    ' Sends the same unload command that this form itself reacts to in the
                    ' client-pipe handler. The call is not awaited here, so execution moves on
                    ' without waiting for the reply.
                    m_PipeForServerLibrary.SendWithResponse("MDIForm_Unload")
                    m_PipeForServerLibrary = Nothing
                End If
                If m_PipeForClientLibrary IsNot Nothing Then
                    m_PipeForClientLibrary.CancelClientPipe(True)
                    m_PipeForClientLibrary = Nothing
                End If
                ' The range 0 To 10 runs 11 times, and each pass handles pending window messages
                ' and then sleeps 50 ms, so closing is held for roughly 550 ms after the pipes are
                ' released.
                For i As Integer = 0 To 10
                    System.Windows.Forms.Application.DoEvents()
                    Threading.Thread.Sleep(50)
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    'Konkretni komunikaci zaridit az po startu palicky
    Private Sub mTmrPipeForServerStarter_Tick(sender As Object, e As EventArgs) Handles mTmrPipeForServerStarter.Tick
        ' The timer is switched off first, so the startup work below runs once for each time the
        ' timer is enabled rather than on every tick.
        mTmrPipeForServerStarter.Enabled = False
        'Zobrazeni/Skryti Dashboardu podle prederazky
        Application.DoEvents()
        ' The dashboard follows the current check state of mnuShowAktivniPozadi, and DoEvents just
        ' before lets pending painting and messages run first.
        ShowHideDashboard(mnuShowAktivniPozadi.Checked)
        ' Opens the data connection with ConnInfo only after the form has started, because the
        ' timer defers this work until then.
        SpolecneKlient.Data.Connector.Connect(ConnInfo)
    End Sub

    ''' <summary>
    ''' Reakce na stisknutí klávesy v menu v případě spuštění aplikace z CmdIre.exe
    ''' </summary>
    Private Sub MenuStrip_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MenuStrip.ItemClicked
        ' Only in pipe-started mode: the menu strip takes focus and, for a real menu item, a Down
        ' key is sent so the item's drop-down opens. SendKeys targets whatever window is active at
        ' that moment.
        If _NamedPipesCmdStart Then
            'pro spuštění z CmdIre.exe 
            MenuStrip.Focus()
            If TypeOf e.ClickedItem Is ToolStripMenuItem Then
                SendKeys.Send("{DOWN}")
            End If
        End If
    End Sub

    ' tool strip buttons
    Private Sub tsbMnuEkonomickeSubjekty_Click(sender As Object, e As EventArgs) Handles tsbMnuEkonomickeSubjekty.Click
        ' Each toolbar Click forwards its own sender and e unchanged, so the reused menu handler
        ' receives the toolbar button, not the menu item, as its sender.
        meiEkonomickeSubjekty_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Every toolbar button's MouseEnter passes the button itself, and its ToolTipText becomes the
    ''' shown tip.
    ''' </summary>
    Private Sub tsbMnuEkonomickeSubjekty_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuEkonomickeSubjekty.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuEkonomickeSubjekty)
    End Sub
    ''' <summary>
    ''' Every MouseLeave resets the shared ToolTip, which removes the text shown by the matching
    ''' MouseEnter.
    ''' </summary>
    Private Sub tsbMnuEkonomickeSubjekty_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuEkonomickeSubjekty.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuDluzniciPohledavek_Click(sender As Object, e As EventArgs) Handles tsbMnuDluzniciPohledavek.Click
        meiDluzniciPohledavek_Click(sender, e)
    End Sub
    Private Sub tsbMnuDluzniciPohledavek_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuDluzniciPohledavek.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuDluzniciPohledavek)
    End Sub
    Private Sub tsbMnuDluzniciPohledavek_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuDluzniciPohledavek.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuPredplatiteleNotifikaci_Click(sender As Object, e As EventArgs) Handles tsbMnuPredplatiteleNotifikaci.Click
        meiPredplatiteleNotifikaci_Click(sender, e)
    End Sub
    Private Sub tsbMnuPredplatiteleNotifikaci_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuPredplatiteleNotifikaci.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuPredplatiteleNotifikaci)
    End Sub
    Private Sub tsbMnuPredplatiteleNotifikaci_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuPredplatiteleNotifikaci.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuPredplatiteleProLogin_Click(sender As Object, e As EventArgs) Handles tsbMnuPredplatiteleProLogin.Click
        meiPredplatiteleProLogin_Click(sender, e)
    End Sub
    Private Sub tsbMnuPredplatiteleProLogin_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuPredplatiteleProLogin.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuPredplatiteleProLogin)
    End Sub
    Private Sub tsbMnuPredplatiteleProLogin_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuPredplatiteleProLogin.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuSledovaneSubjekty_Click(sender As Object, e As EventArgs) Handles tsbMnuSledovaneSubjekty.Click
        meiSledovaneSubjekty_Click(sender, e)
    End Sub
    Private Sub tsbMnuSledovaneSubjekty_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuSledovaneSubjekty.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuSledovaneSubjekty)
    End Sub
    Private Sub tsbMnuSledovaneSubjekty_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuSledovaneSubjekty.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuOvereniSubjektu_Click(sender As Object, e As EventArgs) Handles tsbMnuOvereniSubjektu.Click
        meiOvereniSubjektu_Click(sender, e)
    End Sub
    Private Sub tsbMnuOvereniSubjektu_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuOvereniSubjektu.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuOvereniSubjektu)
    End Sub
    Private Sub tsbMnuOvereniSubjektu_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuOvereniSubjektu.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuStavyKonkursu_Click(sender As Object, e As EventArgs) Handles tsbMnuStavyKonkursu.Click
        meiStavyKonkursu_Click(sender, e)
    End Sub
    Private Sub tsbMnuStavyKonkursu_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuStavyKonkursu.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuStavyKonkursu)
    End Sub
    Private Sub tsbMnuStavyKonkursu_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuStavyKonkursu.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuSeznamUdalosti_Click(sender As Object, e As EventArgs) Handles tsbMnuSeznamUdalosti.Click
        ' This button is wired to meiEvidenceUdalosti_Click, whose name differs from the button's
        ' own name.
        meiEvidenceUdalosti_Click(sender, e)
    End Sub
    Private Sub tsbMnuSeznamUdalosti_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuSeznamUdalosti.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuSeznamUdalosti)
    End Sub
    Private Sub tsbMnuSeznamUdalosti_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuSeznamUdalosti.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuAutoOverovani_Click(sender As Object, e As EventArgs) Handles tsbMnuAutoOverovani.Click
        meiAutoOverovani_Click(sender, e)
    End Sub
    Private Sub tsbMnuAutoOverovani_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuAutoOverovani.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuAutoOverovani)
    End Sub
    Private Sub tsbMnuAutoOverovani_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuAutoOverovani.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    ''' <summary>
    ''' Uses the tsp prefix instead of tsb, but is wired the same way as the other buttons.
    ''' </summary>
    Private Sub tspMnuWebovaAplikaceISIR_Click(sender As Object, e As EventArgs) Handles tspMnuWebovaAplikaceISIR.Click
        meiWebovaAplikaceISIR_Click(sender, e)
    End Sub
    Private Sub tspMnuWebovaAplikaceISIR_MouseEnter(sender As Object, e As EventArgs) Handles tspMnuWebovaAplikaceISIR.MouseEnter
        ToolStripMenuBtn_SetToolTip(tspMnuWebovaAplikaceISIR)
    End Sub
    Private Sub tspMnuWebovaAplikaceISIR_MouseLeave(sender As Object, e As EventArgs) Handles tspMnuWebovaAplikaceISIR.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuListaOtevrenychOken_Click(sender As Object, e As EventArgs) Handles tsbMnuListaOtevrenychOken.Click
        ' Forwards to an mnu handler rather than an mei handler, unlike most buttons above.
        mnuListaOtevrenychOken_Click(sender, e)
    End Sub
    Private Sub tsbMnuListaOtevrenychOken_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuListaOtevrenychOken.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuListaOtevrenychOken)
    End Sub
    Private Sub tsbMnuListaOtevrenychOken_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuListaOtevrenychOken.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuNastaveni_Click(sender As Object, e As EventArgs) Handles tsbMnuNastaveni.Click
        meiNastrojeNastaveni_Click(sender, e)
    End Sub
    Private Sub tsbMnuNastaveni_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuNastaveni.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuNastaveni)
    End Sub
    Private Sub tsbMnuNastaveni_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuNastaveni.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tspMnuSystemoveInformace_Click(sender As Object, e As EventArgs) Handles tspMnuSystemoveInformace.Click
        meiSystemoveInformace_Click(sender, e)
    End Sub
    Private Sub tspMnuSystemoveInformace_MouseEnter(sender As Object, e As EventArgs) Handles tspMnuSystemoveInformace.MouseEnter
        ToolStripMenuBtn_SetToolTip(tspMnuSystemoveInformace)
    End Sub
    Private Sub tspMnuSystemoveInformace_MouseLeave(sender As Object, e As EventArgs) Handles tspMnuSystemoveInformace.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuWinUsporadat_Click(sender As Object, e As EventArgs) Handles tsbMnuWinUsporadat.Click
        ' Forwards to the window cascade handler, the same one the window menu uses.
        CascadeToolStripMenuItem_Click(sender, e)
    End Sub
    Private Sub tsbMnuWinUsporadat_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuWinUsporadat.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuWinUsporadat)
    End Sub
    Private Sub tsbMnuWinUsporadat_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuWinUsporadat.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuWinMinimalizovat_Click(sender As Object, e As EventArgs) Handles tsbMnuWinMinimalizovat.Click
        VšeMinimalizovatToolStripMenuItem_Click(sender, e)
    End Sub
    Private Sub tsbMnuWinMinimalizovat_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuWinMinimalizovat.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuWinMinimalizovat)
    End Sub
    Private Sub tsbMnuWinMinimalizovat_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuWinMinimalizovat.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuWinObnovit_Click(sender As Object, e As EventArgs) Handles tsbMnuWinObnovit.Click
        VšeObnovitToolStripMenuItem_Click(sender, e)
    End Sub
    Private Sub tsbMnuWinObnovit_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuWinObnovit.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuWinObnovit)
    End Sub
    Private Sub tsbMnuWinObnovit_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuWinObnovit.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuWinZavritVse_Click(sender As Object, e As EventArgs) Handles tsbMnuWinZavritVse.Click
        CloseAllToolStripMenuItem_Click(sender, e)
    End Sub
    Private Sub tsbMnuWinZavritVse_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuWinZavritVse.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuWinZavritVse)
    End Sub
    Private Sub tsbMnuWinZavritVse_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuWinZavritVse.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuShowAktivniPozadi_Click(sender As Object, e As EventArgs) Handles tsbMnuShowAktivniPozadi.Click
        ' Forwards to tsbShowAktivniPozadi_Click, a handler named as another toolbar button rather
        ' than a menu item.
        tsbShowAktivniPozadi_Click(sender, e)
    End Sub
    Private Sub tsbMnuShowAktivniPozadi_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuShowAktivniPozadi.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuShowAktivniPozadi)
    End Sub
    Private Sub tsbMnuShowAktivniPozadi_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuShowAktivniPozadi.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuDokumentace_Click(sender As Object, e As EventArgs) Handles tsbMnuDokumentace.Click
        ' Forwards to the menu handler whose name ends in 1, so that is the handler to change for
        ' this button.
        UživatelskáPříručkaToolStripMenuItem1_Click(sender, e)
    End Sub
    Private Sub tsbMnuDokumentace_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuDokumentace.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuDokumentace)
    End Sub
    Private Sub tsbMnuDokumentace_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuDokumentace.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tspMnuInsolvencniZakonNaWebu_Click(sender As Object, e As EventArgs) Handles tspMnuInsolvencniZakonNaWebu.Click
        meiInsolvencniZakonNaWebu_Click(sender, e)
    End Sub
    Private Sub tspMnuInsolvencniZakonNaWebu_MouseEnter(sender As Object, e As EventArgs) Handles tspMnuInsolvencniZakonNaWebu.MouseEnter
        ToolStripMenuBtn_SetToolTip(tspMnuInsolvencniZakonNaWebu)
    End Sub
    Private Sub tspMnuInsolvencniZakonNaWebu_MouseLeave(sender As Object, e As EventArgs) Handles tspMnuInsolvencniZakonNaWebu.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuHelpObsah_Click(sender As Object, e As EventArgs) Handles tsbMnuHelpObsah.Click
        HelpObsah_Click(sender, e)
    End Sub
    Private Sub tsbMnuHelpObsah_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuHelpObsah.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuHelpObsah)
    End Sub
    Private Sub tsbMnuHelpObsah_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuHelpObsah.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuInfoOApl_Click(sender As Object, e As EventArgs) Handles tsbMnuInfoOApl.Click
        AboutToolStripMenuItem_Click(sender, e)
    End Sub
    Private Sub tsbMnuInfoOApl_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuInfoOApl.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuInfoOApl)
    End Sub
    Private Sub tsbMnuInfoOApl_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuInfoOApl.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    ''' <summary>
    ''' The tip text is registered on the ToolStripMenuBtns control, but the visible tip is shown at
    ''' the form itself. IsBalloon is set to False before Show, so the hover tip appears as a plain
    ''' rectangle. The parameter type requires each toolbar button to be a ToolStripMenuItem.
    ''' </summary>
    Private Sub ToolStripMenuBtn_SetToolTip(tsbMnuItem As ToolStripMenuItem)
        ToolTip.SetToolTip(CType(ToolStripMenuBtns, Control), tsbMnuItem.ToolTipText)
        ToolTip.IsBalloon = False
        ToolTip.Show(tsbMnuItem.ToolTipText, Me)
    End Sub

    ''' <summary>
    ''' Restores balloon style for later use of the shared ToolTip. RemoveAll clears every tip text
    ''' registered on this ToolTip, including tips on controls other than the toolbar.
    ''' </summary>
    Private Sub ToolStripMenuBtn_ReSetToolTip()
        ToolTip.IsBalloon = True
        ToolTip.RemoveAll()
    End Sub

    ''' <summary>
    ''' Creates each pipe only if its field is still Nothing, so a repeated call reuses existing
    ''' pipes. It then sends "MDIForm_Load" and awaits the reply. As an Async Sub it cannot be
    ''' awaited by its caller, so code after the call cannot rely on the flag already being set.
    ''' </summary>
    Private Async Sub mpStartPipeForClientAndServerLibrary()
        Dim sResult As String

        If m_PipeForClientLibrary Is Nothing Then
            'už bylo udělal MF.spustitper NamedPipesCmd a následně CmdIre-> mdiMain- CmdIreStartedLocaly
            m_PipeForClientLibrary = New NamedPipesLibrary.Models.NamedPipeClient()
            m_PipeForClientLibrary.CreateClientIn("IRE", "M", -1)
        End If

        If m_PipeForServerLibrary Is Nothing Then
            m_PipeForServerLibrary = New NamedPipesLibrary.Models.NamedPipeServer()
            m_PipeForServerLibrary.SetName("IRE", "S", -1)
        End If

        '--------------------------pro Cmd----------------------------

        sResult = Await m_PipeForServerLibrary.SendWithResponse("MDIForm_Load")
        ' Only the exact reply "Success" sets the started flag; any other reply leaves it False,
        ' and SetMdiMainHeaderText then waits out its full limit.
        If sResult = "Success" Then
            mbNamedPipesCmdIsStarted = True
        End If
    End Sub

    ''' <summary>
    ''' Without pipe start, only Me.Text is set. With pipe start, Me.Text is left unchanged and the
    ''' title goes over the server pipe instead as the named value "MainWindowTitle".
    ''' </summary>
    Private Async Sub SetMdiMainHeaderText(headerText As String)
        'Nastavení textu v titulkovém záhlaví a zajištění jeho nenahrazení v případě CmdIRE
        If Not _NamedPipesCmdStart Then Me.Text = headerText

        If _NamedPipesCmdStart Then ' Text předě rychle nastaven než se nastaví mbNamedPipesCmdIsStarted a to na true až po té co CMdIre na MF.spustitper pošle příkaz 
            ' Deklarace promennych pro pripojeni CmdIRE
            Dim i As Integer = 0
            ' Polls the started flag. For example, i counts 1 to 50 with a 50 ms delay on each
            ' pass, and at 51 the loop exits, so the wait is at most about 2.5 s. Await keeps the
            ' UI thread responsive while it waits.
            Do While Not mbNamedPipesCmdIsStarted
                i += 1
                If i > 50 Then
                    Exit Do
                End If
                Await Task.Delay(50) 'protici semafor, proto opatrne s ukazatelem mysi ve vstupnim programu
            Loop

            ' After the loop ends, the title is still sent whenever the server pipe exists, even
            ' if the flag never turned True.
            If m_PipeForServerLibrary IsNot Nothing Then
                m_PipeForServerLibrary.SendNamedValue("MainWindowTitle", headerText)
            End If
        End If

    End Sub
#End Region

End Class

''' <summary>
''' A menu item that carries a reference to a Form, so code that receives the clicked item can reach
''' that form directly.
''' </summary>
Public Class MenuItemWithForm
    Inherits ToolStripMenuItem

    ''' <summary>
    ''' Public and writable, so the form reference set by the constructor can be replaced or cleared
    ''' later.
    ''' </summary>
    Public frm As Form

    ''' <summary>
    ''' The text and image go to the ToolStripMenuItem base, and the form is stored unchanged in
    ''' frm.
    ''' </summary>
    Public Sub New(text As String, img As Image, formular As Form)
        MyBase.New(text, img)
        Me.frm = formular
    End Sub
End Class
