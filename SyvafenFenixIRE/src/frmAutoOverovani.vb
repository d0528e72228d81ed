Imports System.IO
Imports Syvafen.Fenix.IRE.Business
Imports Syvafen.Fenix.SpolecneKlient
Imports Microsoft.Win32

''' <summary>
''' Loads a database connection profile, lets the user edit it, saves it to an INI file or to the
''' registry, and tests it, while a grid lists automatic-verification events from the past year. The
''' constructor fills the provider list and then prefers the INI profile when it is complete,
''' falling back to registry values under the application name and SUB_KEY. Saving goes through a
''' context menu on the save button into UlozitConn, which writes to one store or the other. Each
''' store handles the password its own way, and reading mirrors writing. A successful save enables
''' the test button, and editing the login or password disables it again.
''' </summary>
Public Class frmAutoOverovani

#Region " Consty,  atributy "

    ''' <summary>
    ''' Registry sub key under the application's key, used for every registry read and write in this
    ''' form.
    ''' </summary>
    Private Const SUB_KEY As String = "Executor"
    Private _AppName As String = My.Application.Info.AssemblyName

#End Region ' Consty,  atributy

#Region " Konstruktory "

    Public Sub New()

        MyBase.New()

        ' Set True only when the INI profile passes every completeness check; otherwise the
        ' registry branch fills the fields.
        Dim leNacteniIni As Boolean = False
        ' Template with keys but no values, used only for its length: 10+8+10+7+5 characters plus
        ' four CrLf pairs gives 48, so an INI of 48 bytes or less is treated as empty.
        Dim lcPrazdnyIni As String = "Provider= " & ControlChars.CrLf & "Server= " & ControlChars.CrLf & _
            "Database= " & ControlChars.CrLf & "Login= " & ControlChars.CrLf & "PWD= "
        Dim loProfil As SpolecneKlient.LogonProfile = Nothing

        Me.InitializeComponent()
        Me.StartPosition = FormStartPosition.CenterParent

        ' The combo must be filled first, because both branches below select an item by matching
        ' its integer value.
        SpojeniDb.NaplnOleDbProviders(cboProvider)

        Dim ldbinfo As New FileInfo(SpojeniDb.IniFileName)

        'soubor .INI je vetsi nez prazdna sablona
        If ldbinfo.Exists AndAlso ldbinfo.Length > lcPrazdnyIni.Length Then
            loProfil = SpojeniDb.GetLogonProfileFromIni()

            ' Server, Login and Pwd must be non-empty; Database is required only when the provider
            ' value is 0.
            If _
                (Not loProfil Is Nothing) AndAlso (Not String.IsNullOrEmpty(loProfil.Server)) _
                    AndAlso ((CInt(loProfil.Provider) <> 0) Or (loProfil.Provider = 0 And _
                        Not String.IsNullOrEmpty(loProfil.Databaze))) _
                    AndAlso (Not String.IsNullOrEmpty(loProfil.Login)) _
                    AndAlso (Not String.IsNullOrEmpty(loProfil.Pwd)) Then

                leNacteniIni = True
            End If
        End If

        ' Placeholder until one of the branches names the source.
        lblZdrojNacteneKonfigurace.Text = "?"

        If leNacteniIni Then
            ' If no item matches the stored provider, the combo keeps its default selection.
            For Each loItem As Object In cboProvider.Items
                If CInt(loItem) = CInt(loProfil.Provider) Then
                    cboProvider.SelectedItem = loItem
                    Exit For
                End If
            Next
            txtServer.Text = loProfil.Server
            txtDatabase.Text = loProfil.Databaze
            txtDbLogin.Text = loProfil.Login
            txtDbHeslo.Text = loProfil.Pwd
            lblZdrojNacteneKonfigurace.Text = "INI souboru."

        Else
            For Each loItem As Object In cboProvider.Items
                ' A missing value defaults to "0", and Val turns non-numeric text into 0.
                If CInt(loItem) = CInt(Val(Registr.CtiReg(_AppName, "Provider", "0", SUB_KEY))) Then
                    cboProvider.SelectedItem = loItem
                    Exit For
                End If
            Next

            txtServer.Text = Registr.CtiReg(_AppName, "Server", "", SUB_KEY)
            txtDatabase.Text = Registr.CtiReg(_AppName, "Database", "", SUB_KEY)
            txtDbLogin.Text = Registr.CtiReg(_AppName, "Login", "", SUB_KEY)

            ' The registry password is Base64 over UTF-16 bytes, the reverse of UlozitConn; text
            ' that is not valid Base64 makes Convert.FromBase64String throw, and the form is not
            ' constructed.
            txtDbHeslo.Text = System.Text.Encoding.Unicode.GetString( _
                Convert.FromBase64String(Registr.CtiReg(_AppName, "Pwd", "", SUB_KEY)))
            lblZdrojNacteneKonfigurace.Text = "registrů systému Windows."
        End If

    End Sub

#End Region ' Konstruktory

#Region " Udalosti "

    ''' <summary>
    ''' doIni True rewrites the INI with the password passed through Sifrator.EncryptData; False
    ''' writes registry values with the password as Base64 of UTF-16 bytes, matching what the
    ''' constructor reads back.
    ''' </summary>
    Private Sub UlozitConn(ByVal doIni As Boolean)
        If doIni Then

            Dim pcFile As String = SpojeniDb.IniFileName
            Try

                ' The file is rebuilt from scratch, so it holds exactly the five key lines written
                ' below.
                If File.Exists(pcFile) Then
                    File.Delete(pcFile)
                End If

                Using loWriter As StreamWriter = File.CreateText(pcFile)
                    loWriter.WriteLine("Provider=" & CInt(cboProvider.SelectedItem))
                    loWriter.WriteLine("Server=" & txtServer.Text)
                    loWriter.WriteLine("Database=" & txtDatabase.Text)
                    loWriter.WriteLine("Login=" & txtDbLogin.Text)
                    loWriter.WriteLine("PWD=" & Business.Sifrator.EncryptData(txtDbHeslo.Text))
                End Using

                MsgBox("Nastavení bylo úspěšně uloženo do INI souboru.", MsgBoxStyle.Information, "Nastavení automatického ověřování")

            Catch ex As Exception
                ' The original exception is kept as the inner exception and the path is added; the
                ' success message and the re-enabling of the test button are both skipped.
                Throw New Exception("Při zápisu do konfiguračního souboru <" & pcFile & _
                    ">" & ControlChars.CrLf & "nastala chyba: " & ex.Message, ex)
            End Try

        Else
            Registr.PisReg(_AppName, "Provider", CInt(cboProvider.SelectedItem).ToString(), RegistryValueKind.String, SUB_KEY)
            Registr.PisReg(_AppName, "Server", txtServer.Text, RegistryValueKind.String, SUB_KEY)
            Registr.PisReg(_AppName, "Database", txtDatabase.Text, RegistryValueKind.String, SUB_KEY)
            Registr.PisReg(_AppName, "Login", txtDbLogin.Text, RegistryValueKind.String, SUB_KEY)
            Registr.PisReg(_AppName, "PWD", Convert.ToBase64String( _
                    System.Text.Encoding.Unicode.GetBytes(txtDbHeslo.Text)), RegistryValueKind.String, SUB_KEY)

            MsgBox("Nastavení bylo úspěšně uloženo do registrů systému Windows.", MsgBoxStyle.Information, "Nastavení automatického ověřování")

        End If

        ' Enabled only after a save; txt_TextChanged turns it off again.
        btnTestConn.Enabled = True

    End Sub

    'Natvrdo vyhledava 1 rok zpatky
    Private Sub NaplnSeznam()

        ' Wait cursor for the query and grid rebuild.
        Me.Cursor = Cursors.WaitCursor

        ' The window runs from one year before Now to Now; -1 and the three empty strings fill the
        ' remaining filter arguments.
        Me.dgvAutoOverovani.DataSource = _
                UdalostList.DejSeznamUdalosti( _
                    DateAdd(DateInterval.Year, -1, Now), _
                    Now, -1, Business.Udalost.ETypUdalosti.Automatické_ověřování, _
                    "", "", "")

        With Me.dgvAutoOverovani

            ' Columns are defined by hand, so auto-generation is off and any existing columns are
            ' cleared before the three bound to DatumCas, Pocitac and Popis are added.
            .AutoGenerateColumns = False
            .Columns.Clear()

            UiTools.PridejSloupec(Me.dgvAutoOverovani, "Datum, čas", "DatumCas", 80, _
                DataGridViewContentAlignment.MiddleCenter, True)

            UiTools.PridejSloupec(Me.dgvAutoOverovani, "Počítač", "Pocitac", 80, _
                DataGridViewContentAlignment.MiddleCenter, True)

            UiTools.PridejSloupec(Me.dgvAutoOverovani, "Popis", "Popis", 200, _
                DataGridViewContentAlignment.MiddleLeft, True)

            .AllowUserToResizeColumns = True
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            ' The other columns size to their content, and Popis takes the remaining width.
            .Columns("Popis").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        End With

        Me.Cursor = Cursors.Default

    End Sub

#Region " Formular "

    Private Sub frmAutoOverovani_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Helper.ZobrazTema(Me, "AutoOverovani.htm")
    End Sub

    Private Sub frmAutoOverovani_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The grid is filled once per opening and gets focus.
        Me.NaplnSeznam()
        Me.dgvAutoOverovani.Focus()
    End Sub

#End Region ' Formular

#Region " Zmena stranu "

    Private Sub btnUlozitConn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUlozitConn.Click
        ' Calls the MouseDown handler so keyboard activation also opens the menu; the handler
        ' ignores its event arguments, so Nothing is passed.
        btnUlozitConn_MouseDown(sender, Nothing)
    End Sub

    Private Sub btnUlozitConn_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnUlozitConn.MouseDown
        ' Opens the menu at offset 15,12 relative to the button.
        cmuContextMenu.Show(btnUlozitConn, 15, 12)
    End Sub

    Private Sub cmuiUlozitRegistr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmuiUlozitRegistr.Click
        UlozitConn(False)
    End Sub

    Private Sub cmuiUlozitIni_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmuiUlozitIni.Click
        UlozitConn(True)
    End Sub

    Private Sub tntTestConn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestConn.Click

        Dim lcStr As String

        ' provider, server, database, login, password 
        lcStr = SpojeniDb.GetConnString( _
            CType(CType(Me.cboProvider.SelectedItem, Integer), Syvafen.Fenix.SpolecneKlient.SpojeniDb.ESupportedProviders), _
                Me.txtServer.Text, Me.txtDatabase.Text, Me.txtDbLogin.Text, Me.txtDbHeslo.Text)

        Dim lcErrString As String = ""

        ' lcErrString carries the reason shown when verification fails.
        If SpojeniDb.VerifyConnString(lcStr, lcErrString, False) Then
            MsgBox("Připojení je nastaveno správně", MsgBoxStyle.Information, "Ok")
        Else
            MsgBox("Připojení NENÍ nastaveno správně:" & ControlChars.CrLf & lcErrString, MsgBoxStyle.Exclamation, "Chyba")
        End If

    End Sub

#End Region ' Zmena stranu

#Region " Task scheduling "

    Private Sub btnUlozTask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUlozTask.Click

    End Sub

#End Region ' Task scheduling

#Region " Zavření okna "

    Private Sub btnZavrit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZavrit.Click
        ' Closing always reports Cancel, whether or not anything was saved.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtServer.KeyPress, txtDatabase.KeyPress, txtDbLogin.KeyPress, txtDbHeslo.KeyPress

        ' Changes Enter to Tab
        Select Case e.KeyChar
            Case ControlChars.Cr
                ' Enter in any of the four text boxes moves focus to the next control.
                SendKeys.Send("{TAB}")
        End Select

    End Sub

    Private Sub txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDbLogin.TextChanged, txtDbHeslo.TextChanged
        ' Only login and password edits disable testing; server, database and provider changes
        ' leave it enabled.
        btnTestConn.Enabled = False
    End Sub

#End Region ' Zavření okna

#End Region ' Udalosti

End Class
