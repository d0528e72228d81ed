' Manages the MDI main window's children: it opens or re-activates child forms, keeps the
' tspOpenedWins strip in step with ChildFormList, runs the window-arrangement and exit commands,
' handles owner selection and shows or hides the dashboard. Startup goes through pripojit, which
' rewrites the command-line arguments and sets the shared _NamedPipesCmdStart flag before
' connecting. That flag later picks the kind of strip item to create and decides whether exit
' notifies and drops the pipe libraries. Closing a child reaches ChildFormClosed or
' Child_FormClosed, and both rebuild the strip.
Imports System.Collections.ObjectModel
Imports Syvafen.Fenix.NamedPipesLibrary.Models
Imports Syvafen.Fenix.SpolecneKlient

Partial Public Class mdiMain
    Inherits mdiPredek

	Public Sub New(ByVal zkratkaApp As String)
		InitializeComponent()

		_zkratkaApp = zkratkaApp

		Dim novyForm = New Form()

		AddHandler novyForm.FormClosed, AddressOf Child_FormClosed

		' The timer is created disabled, so it does not tick until something sets Enabled to True;
		' each tick then comes every 200 ms.
		mTmrPipeForServerStarter = New Timer() With {
			.Enabled = False,
			.Interval = 200
		}
	End Sub

	Private mbFormIsLoaded As Boolean = False
	Private mbNamedPipesCmdIsStarted As Boolean = False

	''' <summary>
	''' Shared, so there is one flag per process. RecodeArguments_SetNamedPipesCmdStartFlag writes
	''' it and the instance property below reads it.
	''' </summary>
	Public Shared _NamedPipesCmdStart As Boolean

	Public ReadOnly Property FormIsLoaded As Boolean
		Get
			Return mbFormIsLoaded
		End Get
	End Property

	Public ReadOnly Property NamedPipesCmdStart As Boolean
		Get
			Return _NamedPipesCmdStart
		End Get
	End Property

	Friend JmenoApp As String = My.Application.Info.AssemblyName
	Private IsAppLicensed As Boolean = True

	Private ChildFormList As List(Of Form) = New List(Of Form)

	Public Function IsConnected() As Boolean
		' AndAlso short-circuits, so a Nothing ConnInfo returns False instead of throwing; the
		' user must also be verified as Uspechoren.
		If Not ConnInfo Is Nothing AndAlso ConnInfo.UzivatelOveren = SpojeniDb.EUzivatelOveren.Uspechoren Then
			Return True
		Else
			Return False
		End If
	End Function

	''' <summary>
	''' Duplicates are found by form Name, not by instance: if a child with that Name exists, it is
	''' restored from minimized and focused, and the passed frm is not shown. Modal forms are not
	''' made MDI children.
	''' </summary>
	Friend Sub ZobrazForm(ByVal frm As Form, Optional ByVal Modalne As Boolean = False)
		Dim i As Integer
		For i = 0 To MdiChildren.Length - 1
			If frm.Name = MdiChildren(i).Name Then
				If MdiChildren(i).WindowState = FormWindowState.Minimized Then
					MdiChildren(i).WindowState = FormWindowState.Normal
				End If
				MdiChildren(i).Focus()
				Exit Sub
			End If
		Next
		' For a modal form the reset to the default cursor runs only after ShowDialog returns,
		' when that form has closed.
		Cursor.Current = Cursors.WaitCursor
		If Modalne Then
			frm.StartPosition = FormStartPosition.CenterParent
			frm.ShowDialog()
		Else
			frm.MdiParent = Me
			frm.StartPosition = FormStartPosition.CenterScreen
			With frm
				.Show()
				.Focus()
			End With
		End If
		Cursor.Current = Cursors.Default
	End Sub

	Private Sub VybratMajiteleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles meiVybratMajitele.Click
		' A Nothing result ends the whole application, so the rest of the program can assume an
		' owner is always selected.
		Majitel = SpolecneKlient.Majitel.VyberMajitele(ConnInfo.ConnString, Majitel)
		If Majitel Is Nothing Then
			MsgBox("Není vybrán majitel - úloha bude ukončena", MsgBoxStyle.Exclamation, "Pozor")
			Application.Exit()
		Else
			tssStatus.Text = Majitel.NazevOrg
			' Keeps mMdiText up to and including the first "- " and appends the owner name in
			' brackets. Example: "App - X" gives InStr 5, Left takes 6 characters and the result
			' is "App - [Org]". Without "- ", InStr is 0 and only the first character is kept.
			Dim Text = Strings.Left(mMdiText, InStr(mMdiText, "- ") + 1) & "[" & Majitel.NazevOrg & "]"
			SetMdiMainHeaderText(Text)
		End If
	End Sub

	Friend Sub AktualizovatOpenedWinsList()
		With tspOpenedWins
			' The strip shows only when a child is listed and the menu option for the window list
			' is checked.
			.Visible = (ChildFormList.Count > 0) And mnuListaOtevrenychOken.Checked

			' The old count is captured before new items are appended after the existing ones. The
			' loop at the end then removes that many items from the front, which leaves only the
			' fresh items. Example: 3 old items and 2 children give 5 items, and three removals
			' leave 2.
			Dim iOldItemsCount As Integer = .Items.Count
			Dim JeOtevrenoOkno As Boolean = (ChildFormList.Count > 0)

			tsbWinMinimalizovat.Enabled = JeOtevrenoOkno
			tsbWinObnovit.Enabled = JeOtevrenoOkno
			tsbWinUsporadat.Enabled = JeOtevrenoOkno
			tsbWinZavritVse.Enabled = JeOtevrenoOkno

			tsbMnuWinMinimalizovat.Enabled = JeOtevrenoOkno
			tsbMnuWinObnovit.Enabled = JeOtevrenoOkno
			tsbMnuWinUsporadat.Enabled = JeOtevrenoOkno
			tsbMnuWinZavritVse.Enabled = JeOtevrenoOkno

			' The first matching TypeOf branch wins and chooses the icon index and the click
			' handler. Children of any other type get no strip item.
			For Each child As Form In ChildFormList
				If TypeOf child Is FrmEkSubjektySeznam Then
					AktualizovatOpenedWinsListItem(
						"", imlIkony.Images(0), child,
						AddressOf meiEkonomickeSubjekty_Click)

				ElseIf TypeOf child Is UI.FrmPredplatiteleNotifikaciProLoginSeznam Then
					AktualizovatOpenedWinsListItem(
						"", imlIkony.Images(8), child,
						AddressOf meiPredplatiteleProLogin_Click)

				ElseIf TypeOf child Is UI.FrmPredplatiteleNotifikaciSeznam Then
					AktualizovatOpenedWinsListItem(
						"", imlIkony.Images(1), child,
						AddressOf meiPredplatiteleNotifikaci_Click)

				ElseIf TypeOf child Is frmStavyKonkursuSeznam Then
					AktualizovatOpenedWinsListItem(
						"", imlIkony.Images(2), child,
						AddressOf meiStavyKonkursu_Click)

				ElseIf TypeOf child Is UI.FrmSledovaneSubjektySeznam Then
					AktualizovatOpenedWinsListItem(
						"", imlIkony.Images(3), child,
						AddressOf meiSledovaneSubjekty_Click)

				ElseIf TypeOf child Is frmNajdiSubjektyIsir Then
					AktualizovatOpenedWinsListItem(
						"", imlIkony.Images(4), child,
						AddressOf meiOvereniSubjektu_Click)

				ElseIf TypeOf child Is frmUdalostiSeznam Then
					AktualizovatOpenedWinsListItem(
						"", imlIkony.Images(5), child,
						AddressOf meiEvidenceUdalosti_Click)

				ElseIf TypeOf child Is frmAutoOverovani Then
					AktualizovatOpenedWinsListItem(
						"", imlIkony.Images(6), child,
						AddressOf meiAutoOverovani_Click)

				ElseIf TypeOf child Is FrmDluznikSeznam Then
					AktualizovatOpenedWinsListItem(
						"", imlIkony.Images(7), child,
						AddressOf meiDluzniciPohledavek_Click)

				End If
			Next

			If iOldItemsCount > 0 Then
				For i As Integer = 0 To iOldItemsCount - 1
					.Items.RemoveAt(0)
				Next
			End If
		End With
	End Sub

	''' <summary>
	''' Only a right click acts. It stores the clicked button's form in _Form for the context-menu
	''' commands and places the menu below and to the right of the button, using the strip's and the
	''' main window's positions.
	''' </summary>
	Private Sub ZobrazContextMenuOpenedWins(sender As Object, e As System.Windows.Forms.MouseEventArgs)
		If e.Button = Windows.Forms.MouseButtons.Right Then
			Dim btn As ButtonWithForm
			btn = CType(sender, ButtonWithForm)
			_Form = btn.frm
			cmsMenuOpenedWins.Show(
						btn.Owner.Location.X + Me.Location.X + btn.Bounds.Right,
						btn.Owner.Location.Y + Me.Location.Y + btn.Bounds.Bottom +
						btn.Bounds.Height)
		End If
	End Sub
	''' <summary>
	''' In named-pipe mode the item is a MenuItemWithForm with hover handlers that show the tooltip
	''' by hand; otherwise it is a ButtonWithForm. Item text is always empty, so the icon and the
	''' tooltip (the form caption) identify the window. The dashboard gets no context menu.
	''' </summary>
	Friend Sub AktualizovatOpenedWinsListItem(
			ByVal text As String, ByVal img As System.Drawing.Image,
			ByVal formular As System.Windows.Forms.Form, ByVal handler As System.EventHandler)
		If _NamedPipesCmdStart Then
			Dim mwf As MenuItemWithForm
			mwf = New MenuItemWithForm("", img, formular)
			AddHandler mwf.Click, handler
			AddHandler mwf.MouseEnter, AddressOf tspOpenedWinsItem_MouseEnter
			AddHandler mwf.MouseLeave, AddressOf tspOpenedWinsItem_MouseLeave
			If Not TypeOf (formular) Is frmDashboard Then
				AddHandler mwf.MouseDown, AddressOf ZobrazContextMenuOpenedWins
			End If
			If Not mwf Is Nothing Then
				mwf.ToolTipText = formular.Text
				tspOpenedWins.Items.Add(mwf)
			End If
		Else
			Dim btn As ButtonWithForm
			btn = New ButtonWithForm("", img, formular)
			AddHandler btn.Click, handler
			If Not TypeOf (formular) Is frmDashboard Then
				AddHandler btn.MouseDown, AddressOf ZobrazContextMenuOpenedWins
			End If
			If Not btn Is Nothing Then
				btn.ToolTipText = formular.Text
				tspOpenedWins.Items.Add(btn)
			End If
		End If
	End Sub

	Private Sub tspOpenedWinsItem_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
		Try
			' sender is Object, so ToolTipText is late-bound; any failure to read it is swallowed.
			tspOpenedWins_SetToolTip(sender.ToolTipText)
		Catch ex As Exception
			' Pokud nelze určit hodnotu ToolTipText daného prvku,
			' tak nic. Nechce se mi s tímto aktuálně bojovat, takže... :-)
		End Try
	End Sub

	Private Sub tspOpenedWinsItem_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
		tspOpenedWins_ReSetToolTip()
	End Sub

	''' <summary>
	''' Binds the text to the strip, switches to non-balloon style and shows it at once over the
	''' main window; ReSetToolTip restores balloon style and clears all tips.
	''' </summary>
	Private Sub tspOpenedWins_SetToolTip(ByVal sToolTipText As String)
		ToolTip.SetToolTip(tspOpenedWins, sToolTipText)
		ToolTip.IsBalloon = False
		ToolTip.Show(sToolTipText, Me)
	End Sub

	Private Sub tspOpenedWins_ReSetToolTip()
		ToolTip.IsBalloon = True
		ToolTip.RemoveAll()
	End Sub


	''' <summary>
	''' Attached to the form created in the constructor. Unlike ChildFormClosed, it only rebuilds
	''' the strip and does not remove the form from ChildFormList.
	''' </summary>
	Private Sub Child_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
		Me.AktualizovatOpenedWinsList()
	End Sub

	Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Dim FNameDlg As New SaveFileDialog()
		FNameDlg.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
		FNameDlg.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
		If FNameDlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
			Dim sFileName = FNameDlg.FileName
		End If
	End Sub


	Private Sub ExitToolsStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles meiExit.Click
		Try
			' In pipe mode the started flag is cleared, the server pipe gets "MDIForm_Unload"
			' through SendWithResponseCommand and the client pipe is cancelled; both references
			' are then cleared. Exceptions are swallowed, and Finally makes sure Close still runs.
			If _NamedPipesCmdStart Then
				mbNamedPipesCmdIsStarted = False
				If Not m_PipeForServerLibrary Is Nothing Then
					m_PipeForServerLibrary.SendWithResponseCommand("MDIForm_Unload")
					m_PipeForServerLibrary = Nothing
				End If

				If Not m_PipeForClientLibrary Is Nothing Then
					m_PipeForClientLibrary.CancelClientPipe(True)
					m_PipeForClientLibrary = Nothing
				End If
			End If
		Catch ex As Exception

		Finally
			Me.Close()
		End Try
	End Sub


	Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CascadeToolStripMenuItem.Click

		Me.LayoutMdi(MdiLayout.Cascade)

	End Sub

	Private Sub TileVerticleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

		Me.LayoutMdi(MdiLayout.TileVertical)

	End Sub


	Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

		Me.LayoutMdi(MdiLayout.TileHorizontal)

	End Sub


	Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArrangeIconsToolStripMenuItem.Click

		Me.LayoutMdi(MdiLayout.ArrangeIcons)

	End Sub


	Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click

		'Close all child forms of the parent.
		For Each ChildForm As Form In Me.MdiChildren
			' Each Close raises that child's FormClosed handlers, so the strip is rebuilt once per
			' child.
			ChildForm.Close()
		Next

	End Sub

	Private Sub VšeMinimalizovatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VšeMinimalizovatToolStripMenuItem.Click
		For Each ChildForm As Form In Me.MdiChildren
			' The dashboard is skipped by its Name string rather than by type, so it stays as it
			' is while the others are minimized.
			If ChildForm.Name = "frmDashboard" Then
			Else
				ChildForm.WindowState = FormWindowState.Minimized
			End If
		Next ChildForm
	End Sub

	Private Sub VšeObnovitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VšeObnovitToolStripMenuItem.Click
		For Each ChildForm As Form In Me.MdiChildren
			ChildForm.WindowState = FormWindowState.Normal
		Next ChildForm
	End Sub

	Private Function pripojit() As SpojeniDb.ConnectionInfo
		'nacteme si. jak se mame pripojit k db
		Starter.CommandLine.SetProcessArguments(RecodeArguments_SetNamedPipesCmdStartFlag(My.Application.CommandLineArgs))

		Dim connDlg = New SpojeniDb()

		Dim spojeni As SpojeniDb.ConnectionInfo
		spojeni = connDlg.PripojitQuietlyOrWithDialog()

		If Me.connectionFailed(spojeni) Then
			spojeni = Nothing
		End If

		Return spojeni
	End Function

	Private Function RecodeArguments_SetNamedPipesCmdStartFlag(ByVal arguments As ReadOnlyCollection(Of String)) As ReadOnlyCollection(Of String)
		' Nastav flag na false
		_NamedPipesCmdStart = False

		' Vytvoř novou instanci argumentů
		Dim novaKol As IList(Of String) = New List(Of String)

		' Projdi iterativně argumenty
		Dim novyArg As String = String.Empty
		If Not arguments Is Nothing Then
			For Each arg As String In arguments
				If arg.StartsWith("-nppx") Then
					' Example: "-nppxABC" yields Mid(arg, 6) = "ABC" and becomes "-pxABC"; all
					' other arguments pass through unchanged and keep their order.
					novyArg = "-px" + Mid(arg, 6)
					_NamedPipesCmdStart = True
				Else
					novyArg = arg
				End If
				' Napln novou instanci argumentů
				novaKol.Add(novyArg)
			Next
		End If

		Return New ReadOnlyCollection(Of String)(novaKol)
	End Function

	Private Function connectionFailed(ByVal connectionState As SpojeniDb.ConnectionInfo) As Boolean
		If connectionState Is Nothing Then Return True
		' The connection counts as failed when it is Nothing, when JeSpojeniOK is False or when
		' the user is not verified as Uspechoren.
		Return Not ((connectionState.JeSpojeniOK) And (connectionState.UzivatelOveren = SpojeniDb.EUzivatelOveren.Uspechoren))
	End Function

	Private Sub ChildFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
		Dim form As Form = CType(sender, Form)
		' Remove does nothing if the form is not in the list, and the strip is rebuilt either way.
		ChildFormList.Remove(form)
		Me.AktualizovatOpenedWinsList()
	End Sub

	Friend Sub ShowHideDashboard(ShowIt As Boolean)
		If ShowIt Then
			' The dashboard content type comes from Registr.CtiReg, which is passed the integer
			' text of frmDashboard.ETypObsahu.DefaultX. The form is then shown through ZobrazForm,
			' filled, and laid out by calling the resize handler directly with Nothing arguments.
			_fDash = New frmDashboard(
				Registr.CtiReg(My.Application.Info.AssemblyName, "Type", CInt(Val(frmDashboard.ETypObsahu.DefaultX)).ToString, "DASHBOARD"),
				Me)
			ZobrazForm(_fDash)
			DashboardFiller.NaplnObsahDashboardu(_fDash)
			Me.mdiMain_Resize(Nothing, Nothing)
		Else
			' Odeber ho z MDIFormu
			For Each ChildForm As Form In Me.MdiChildren
				' Dashboards are found by type here; the field is cleared so that a later show
				' creates a new instance.
				If TypeOf ChildForm Is frmDashboard Then
					ChildForm.Close()
					_fDash = Nothing
				End If
			Next
		End If
	End Sub
End Class
