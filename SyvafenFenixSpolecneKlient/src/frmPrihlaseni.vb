''' <summary>
''' Přihlašovací dialog: databáze (druh, server, databáze, login, heslo) a uživatel Fenix.
''' Předvyplní se z INI profilu. OK zavře dialog jen po úspěšném připojení a ověření uživatele.
''' </summary>
Public Class frmPrihlaseni
    Inherits Form

    ''' <summary>
    ''' DropDownList allows only the listed enum values, which the cast in btnOK_Click relies on.
    ''' </summary>
    Public cboProvider As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Public txtServer As New TextBox
    Public txtDatabase As New TextBox
    Public txtLogin As New TextBox
    Public txtHeslo As New TextBox With {.UseSystemPasswordChar = True}
    Public txtUzivatel As New TextBox
    Public lblChyba As New Label With {.ForeColor = Color.Red, .AutoSize = False}
    ''' <summary>
    ''' WithEvents is needed for the Handles clause. The button has no DialogResult, so the form
    ''' stays open until btnOK_Click sets one.
    ''' </summary>
    Public WithEvents btnOK As New Button With {.Text = "Přihlásit"}
    ''' <summary>
    ''' The Cancel result closes the dialog, and PripojitQuietlyOrWithDialog then returns Nothing.
    ''' </summary>
    Public btnZrusit As New Button With {.Text = "Zrušit", .DialogResult = DialogResult.Cancel}

    ''' <summary>
    ''' Stays Nothing until a click passes the field checks. It may hold a failed attempt while the
    ''' dialog is still open.
    ''' </summary>
    Private _Spojeni As SpojeniDb.ConnectionInfo

    Public Sub New()
        Text = "Přihlášení k databázi Fenix"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(360, 270)
        Dim radky As New List(Of KeyValuePair(Of String, Control)) From {
            New KeyValuePair(Of String, Control)("Druh serveru", cboProvider),
            New KeyValuePair(Of String, Control)("Server", txtServer),
            New KeyValuePair(Of String, Control)("Databáze", txtDatabase),
            New KeyValuePair(Of String, Control)("Login", txtLogin),
            New KeyValuePair(Of String, Control)("Heslo", txtHeslo),
            New KeyValuePair(Of String, Control)("Uživatel Fenix", txtUzivatel)}
        ' Rows are 28 px apart. Each label sits 4 px below its control's top so the text lines up:
        ' row 2 gives a label at 70 and a box at 66.
        For i As Integer = 0 To radky.Count - 1
            Controls.Add(New Label With {.Text = radky(i).Key, .Left = 10, .Top = 14 + i * 28, .Width = 100})
            radky(i).Value.SetBounds(120, 10 + i * 28, 225, 22)
            Controls.Add(radky(i).Value)
        Next
        lblChyba.SetBounds(10, 180, 340, 40)
        btnOK.SetBounds(180, 230, 80, 26)
        btnZrusit.SetBounds(265, 230, 80, 26)
        Controls.AddRange({lblChyba, btnOK, btnZrusit})
        AcceptButton = btnOK
        CancelButton = btnZrusit

        ' The combo is filled before the profile is applied, so the profile's provider can be
        ' selected among the existing items.
        SpojeniDb.NaplnOleDbProviders(cboProvider)
        Dim profil As LogonProfile = SpojeniDb.GetLogonProfileFromIni()
        If profil IsNot Nothing Then
            cboProvider.SelectedItem = profil.Provider
            txtServer.Text = profil.Server
            txtDatabase.Text = profil.Databaze
            txtLogin.Text = profil.Login
            ' The decrypted password from the INI file is prefilled, so the user only needs to
            ' enter the Fenix user.
            txtHeslo.Text = profil.Pwd
        End If
    End Sub

    Public ReadOnly Property Spojeni As SpojeniDb.ConnectionInfo
        Get
            Return _Spojeni
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' SelectedItem is a boxed ESupportedProviders value placed there by NaplnOleDbProviders.
        Dim provider As SpojeniDb.ESupportedProviders = CType(cboProvider.SelectedItem, SpojeniDb.ESupportedProviders)
        lblChyba.Text = ""
        If txtServer.Text.Trim() = "" Then
            lblChyba.Text = "Zadejte server."
        ElseIf txtDatabase.Text.Trim() = "" AndAlso provider <> SpojeniDb.ESupportedProviders.Oracle Then
            lblChyba.Text = "Zadejte databázi."
        ElseIf txtLogin.Text.Trim() = "" Then
            lblChyba.Text = "Zadejte login k databázi."
        ElseIf txtUzivatel.Text.Trim() = "" Then
            lblChyba.Text = "Zadejte uživatele Fenix."
        End If
        ' Only the first missing field is reported, and no connection is attempted.
        If lblChyba.Text <> "" Then Return

        Dim errMsg As String = ""
        Cursor = Cursors.WaitCursor
        ' All fields except the password are trimmed, so spaces in a password are kept.
        _Spojeni = SpojeniDb.Pripojit(provider, txtServer.Text.Trim(), txtDatabase.Text.Trim(), txtLogin.Text.Trim(),
                                      txtHeslo.Text, txtUzivatel.Text.Trim(), errMsg)
        Cursor = Cursors.Default
        ' Setting DialogResult closes the modal dialog. A working connection whose user is missing
        ' stays open and shows the message from Pripojit.
        If _Spojeni.JeSpojeniOK AndAlso _Spojeni.UzivatelOveren <> SpojeniDb.EUzivatelOveren.Neovereno Then
            DialogResult = DialogResult.OK
        Else
            lblChyba.Text = errMsg
        End If
    End Sub
End Class
