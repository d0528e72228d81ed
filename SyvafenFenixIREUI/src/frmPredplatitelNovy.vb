''' <summary>
''' A dialog collects a new notification subscriber's name, e-mail, report type, Ico, note and
''' optional Fenix user, then validates and saves them. The save button runs the save routine. On
''' success the form closes with OK and the read-only property holds the id returned by saving. On
''' failure DialogResult becomes None so the form stays open. Cancel closes it with Cancel.
''' </summary>
Public Class frmPredplatitelNovy

    Private _IdNovehoPredplatitele As Integer = 0

    Public Sub New()

        ' Tento kód volá Návrhář.
        InitializeComponent()

        ' Přidejte libovolný inicializační kód po volání InitializeComponent().
        cboTypReportu.DataSource = [Enum].GetValues(GetType(Business.PredplatitelNotifikaci.ETypReportu))

        ' Defaults to the second enum value, so the enum must have at least two members or this
        ' assignment throws.
        cboTypReportu.SelectedIndex = 1
        Business.PredplatitelNotifikaci.NaplnUzivateleFenix(cboUzivatelFenix, True)
        ' The save routine treats index 0 as "no user", since only an index above 0 sets
        ' UzivatelFenix.
        cboUzivatelFenix.SelectedIndex = 0

    End Sub

    Public ReadOnly Property IdNovehoPredplatitele() As Integer
        Get
            Return _IdNovehoPredplatitele
        End Get
    End Property

    Private Function UlozitPredplatitele() As Boolean

        ' Trim makes a name of only spaces count as empty too.
        If Trim(txtNazev.Text) = "" Then
            MsgBox("Není zadán název předplatitele", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Pozor")
            txtNazev.Focus()
            Return False
        End If

        If Trim(txtEmail.Text) = "" Then
            MsgBox("Není zadán e-mail předplatitele", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Pozor")
            txtEmail.Focus()
            Return False
        End If

        ' The format check runs after the empty check, so each message matches exactly one
        ' failure.
        If Not SpolecneKlient.Mailer.VerifyEmailAddress(txtEmail.Text) Then
            MsgBox("Není zadán platný e-mail předplatitele", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Pozor")
            txtEmail.Focus()
            Return False
        End If

        Dim predplatitel As New Business.PredplatitelNotifikaci

        predplatitel.Email = txtEmail.Text
        predplatitel.TypReportu = CType(cboTypReportu.SelectedItem, IRE.Business.PredplatitelNotifikaci.ETypReportu)
        predplatitel.Ico = txtIco.Text
        predplatitel.Nazev = txtNazev.Text
        predplatitel.Poznamka = txtPoznamka.Text
        predplatitel.Neaktivni = False
        If cboUzivatelFenix.SelectedIndex > 0 Then
            predplatitel.UzivatelFenix = New SpolecneKlient.UzivatelFenix(cboUzivatelFenix.SelectedItem.ToString, "")
        Else
            predplatitel.UzivatelFenix = Nothing
        End If

        ' The id is stored before it is checked, so after a failed save the property can return
        ' zero or a negative value.
        _IdNovehoPredplatitele = predplatitel.DbUlozit()

        If IdNovehoPredplatitele <= 0 Then
            MsgBox("Předplatitel nebyl uložen", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Pozor")
            Return False
        End If

        predplatitel = Nothing

        Return True

    End Function

    ''' <summary>
    ''' Starts at index 0 and then selects the first item whose text equals Login, so a login that
    ''' matches nothing leaves the first item selected.
    ''' </summary>
    Public Sub NastavUzivateleFx(ByVal Login As String, ByVal cbo As ComboBox)
        Dim i As Integer
        cbo.SelectedIndex = 0

        For i = 0 To cbo.Items.Count - 1
            If Login = cbo.Items(i).ToString Then
                cbo.SelectedIndex = i
                Return
            End If
        Next
    End Sub

    Private Sub frmPredplatitelNovy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

    Private Sub btnStorno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStorno.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnUlozit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUlozit.Click
        If UlozitPredplatitele() = True Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            ' None keeps the dialog open so the user can correct the input shown in the message.
            DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub
End Class
