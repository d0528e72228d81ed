' Edits the stored signing certificate for one key: the constructor prefills the form from
' Singner, btnVybratCert swaps in a newly picked certificate and resets the fields, and btnUlozit
' checks the password pair and calls Singner.UlozitCertifikatDoDb. On success it sets Ulozeno and
' DialogResult OK, and callers read Cert and Ulozeno after the dialog closes. Enter moves focus
' from the description through the checkbox and both passwords to the save button.
Imports Syvafen.Fenix.SpolecneKlient

Public Class frmUlozeniCertSigner

    ''' <summary>
    ''' Set only by btnVybratCert; the constructor loads into a local variable, so for a prefilled
    ''' entry this is still Nothing when saved.
    ''' </summary>
    Friend Cert As System.Security.Cryptography.X509Certificates.X509Certificate2 = Nothing
    Friend Ulozeno As Boolean = False

    Friend Sub New(klic As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If klic IsNot Nothing AndAlso klic <> "" Then
            ' A non-empty key is shown read-only so the entry being edited keeps its key; a null
            ' or empty key leaves txtKlic editable.
            txtKlic.Text = klic
            txtKlic.Enabled = False
        End If
        Dim cert As System.Security.Cryptography.X509Certificates.X509Certificate2 = Nothing
        cert = Singner.DejCertifikatZDb(klic)
        If cert IsNot Nothing Then
            lblSubjectName.Text = cert.Subject
            txtPopis.Text = Singner.DejPopisCertifikatu(klic)
            Dim vh As Integer = Singner.DejVyzadovatHesloCertifikatuDb(klic)
            Dim h As String = ""
            ' -1 leaves the checkbox as designed and 0 clears it. 1 checks it and fills both boxes
            ' with the decrypted stored password, so the match check in btnUlozit passes. Other
            ' values change nothing.
            Select Case vh
                Case -1
                    ' v lokalnim uloziste neni

                Case 0
                    chkVyzadovatHeslo.Checked = False
                Case 1
                    chkVyzadovatHeslo.Checked = True
                    h = Singner.DejHesloCertifikatuDb(klic)
                    txtHeslo1.Text = Sifrator.DecryptPwd(h)
                    txtHeslo2.Text = txtHeslo1.Text
                    txtHeslo1.Enabled = True
                    txtHeslo2.Enabled = True
            End Select
        End If
        Ulozeno = False
    End Sub

    Private Sub btnVybratCert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVybratCert.Click
        Cert = Podepisovac.VyberCertifikatProPodepsani("Vyberte certifikát:")
        If Cert IsNot Nothing Then
            lblSubjectName.Text = Cert.Subject
            ' If the picker returns Nothing, the form is left unchanged.
            txtPopis.Text = ""
            chkVyzadovatHeslo.Checked = False
            txtHeslo1.Text = ""
            txtHeslo2.Text = ""
            txtHeslo1.Enabled = False
            txtHeslo2.Enabled = False
        End If
    End Sub


    Private Sub btnUlozit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUlozit.Click
        ' Saving needs either a newly picked certificate or a subject shown from the prefill;
        ' otherwise the click does nothing and gives no message.
        If Cert IsNot Nothing Or Trim(lblSubjectName.Text) <> "" Then
            If chkVyzadovatHeslo.Checked Then
                ' Mismatch is tested first, so two empty boxes pass it and are caught by the
                ' emptiness test; the saved password is the untrimmed text.
                If txtHeslo1.Text <> txtHeslo2.Text Then
                    MsgBox("Neshodují se hesla!", MsgBoxStyle.Exclamation, "Pozor")
                    Exit Sub
                ElseIf Trim(txtHeslo1.Text) = "" Then
                    MsgBox("Není zadáno heslo!", MsgBoxStyle.Exclamation, "Pozor")
                    txtHeslo1.Focus()
                    Exit Sub
                End If
            End If
            ' When the save returns False, the dialog stays open, Ulozeno stays False and no
            ' message is shown here.
            If Singner.UlozitCertifikatDoDb(txtKlic.Text, Cert, txtPopis.Text, txtHeslo1.Text, chkVyzadovatHeslo.Checked) = True Then
                Ulozeno = True
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            End If

        End If
    End Sub

    Private Sub btnStorno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStorno.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub txtPopis_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPopis.KeyDown
        If e.KeyCode = Keys.Enter Then
            If chkVyzadovatHeslo.Visible And chkVyzadovatHeslo.Enabled Then
                chkVyzadovatHeslo.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Click fires after Checked toggles, so this reads the new state; unchecking keeps the typed
    ''' text.
    ''' </summary>
    Private Sub chkVyzadovatHeslo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVyzadovatHeslo.Click
        If chkVyzadovatHeslo.Checked = True Then
            Label1.Enabled = True
            Label2.Enabled = True
            txtHeslo1.Enabled = True
            txtHeslo2.Enabled = True
            txtHeslo1.Focus()
        Else
            Label1.Enabled = False
            Label2.Enabled = False
            txtHeslo1.Enabled = False
            txtHeslo2.Enabled = False
        End If
    End Sub

    Private Sub chkVyzadovatHeslo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkVyzadovatHeslo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If txtHeslo1.Visible And txtHeslo1.Enabled Then
                txtHeslo1.Focus()
            End If
        End If
    End Sub

    Private Sub txtHeslo1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHeslo1.KeyDown
        If e.KeyCode = Keys.Enter Then
            If txtHeslo2.Visible And txtHeslo2.Enabled Then
                txtHeslo2.Focus()
            End If
        End If
    End Sub

    Private Sub txtHeslo2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHeslo2.KeyDown
        If e.KeyCode = Keys.Enter Then
            If btnUlozit.Visible And btnUlozit.Enabled Then
                btnUlozit.Focus()
            End If
        End If
    End Sub
End Class
