' Runs a check with OveritVIsir over a list of subject IDs and shows progress, the current subject
' and how many checks returned a positive result. The ID array and the subject type come from the
' constructor, and the type picks whether each ID is loaded as Dluznik or EksubFx. The loop runs
' on the UI thread and calls Application.DoEvents, so a second click on the same button can set
' _InterruptRequested while the loop is running. Subjects checked too recently are skipped, and
' after a configured number of checks the loop pauses.
Imports Syvafen.Fenix.IRE.Business

Public Class frmHromadneOverovani

    Private _poleIdSubjektu() As Integer
    Private _typSubjektu As SledovanySubjekt.ETypExtSubjektu
    ''' <summary>
    ''' Never reset, so a second run on the same form adds to the earlier count.
    ''' </summary>
    Private _pocetNalezenych As Integer = 0
    Private _IsRunning As Boolean = False
    ''' <summary>
    ''' Set only by the button handler and read once per loop pass; it is cleared whichever answer
    ''' the user gives.
    ''' </summary>
    Private _InterruptRequested As Boolean = False

    ''' <summary>
    ''' The caller supplies the IDs and their type, and both are kept for the run.
    ''' </summary>
    Sub New(ByVal poleIdSubjektu() As Integer, ByVal typSubjektu As SledovanySubjekt.ETypExtSubjektu)
        InitializeComponent()
        Me.StartPosition = FormStartPosition.CenterScreen

        '--------------------------------------------------------------------------------
        'upravy pro ponurnou praci:
        _poleIdSubjektu = poleIdSubjektu
        _typSubjektu = typSubjektu
        lblPocet.Text = poleIdSubjektu.Length.ToString
        btnOverit.BackColor = Color.LightGray
        '--------------------------------------------------------------------------------

    End Sub


    Private Sub OveritHromadne()

        ' With an empty array nothing happens at all, not even the cursor change.
        If Not _poleIdSubjektu.Length = 0 Then
            Cursor = Cursors.WaitCursor

            lblVynechano.Visible = True
            'upravy pro ponurnou praci:
            Dim oDluznik As Dluznik = Nothing
            Dim oEksubFx As EksubFx = Nothing
            _IsRunning = True
            btnOverit.Text = "&Přerušit ověřování"
            btnOverit.BackColor = Color.LightCoral

            Dim xx As Integer = 0
            Dim zzPreskoceno As Integer = 0

            For i As Integer = 0 To _poleIdSubjektu.Length - 1

                ' Lets queued clicks run btnOverit_Click in the middle of the loop, which is how
                ' an interrupt request arrives.
                Application.DoEvents()

                If _InterruptRequested Then
                    ' Yes resets the form and leaves the loop, while No clears the flag and
                    ' carries on with the same item.
                    If MsgBox("Opravdu chcete přerušit ověřování", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Pozor") = MsgBoxResult.Yes Then
                        _IsRunning = False
                        btnOverit.Text = "&Spustit ověřování"
                        btnOverit.BackColor = Color.LightGray
                        pgbProgress.Value = 0
                        lblPocet.Text = "---"
                        lblZpracovavaSe.Text = "Ověření přerušeno"
                        Cursor = Cursors.Default
                        _InterruptRequested = False
                        Exit Sub
                    Else
                        _InterruptRequested = False
                    End If
                End If

                ' Scales to the bar's Maximum: with Maximum 100 and 4 IDs, the first item gives
                ' CInt(100*1/4) = 25.
                pgbProgress.Value = CInt(pgbProgress.Maximum * (i + 1) / _poleIdSubjektu.Length)
                lblPocet.Text = (i + 1).ToString & "/" & _poleIdSubjektu.Length.ToString
                If _typSubjektu = SledovanySubjekt.ETypExtSubjektu.Plátce_poh Then

                    oDluznik = New Dluznik(_poleIdSubjektu(i))
                    If Not oDluznik Is Nothing Then
                        Dim posledniOvereni As DateTime = oDluznik.DejPosledniDatumOvereni

                        ' Only subjects last checked at least WsBatchExclude hours ago are
                        ' checked. With a value of 24, a check 10 hours ago gives DateDiff 10, so
                        ' the item is skipped and counted in zzPreskoceno.
                        If DateDiff(DateInterval.Hour, posledniOvereni, Now) >= Nastaveni.Globalni.WsBatchExclude Then
                            lblZpracovavaSe.Text = oDluznik.Nazev
                            Me.Refresh()

                            Dim vysledek As Integer = CInt(oDluznik.OveritVIsir())
                            ' Any positive result counts as one found record.
                            If vysledek > 0 Then
                                _pocetNalezenych += 1
                            End If
                            xx += 1
                            ' Only real checks advance xx. With WsBatchSize 10 and WsBatchPause 5,
                            ' the thread sleeps 5000 ms after every tenth check, and the form does
                            ' not respond during the pause.
                            If xx >= Nastaveni.Globalni.WsBatchSize Then
                                xx = 0
                                Threading.Thread.Sleep(Nastaveni.Globalni.WsBatchPause * 1000)
                            End If
                        Else
                            zzPreskoceno += 1
                        End If
                    End If
                ElseIf _typSubjektu = SledovanySubjekt.ETypExtSubjektu.Ek_subjekt Then

                    oEksubFx = New EksubFx(_poleIdSubjektu(i), False)
                    If Not oEksubFx Is Nothing Then
                        Dim posledniOvereni As DateTime = oEksubFx.DejPosledniDatumOvereni

                        ' Same hour threshold and throttling as the Dluznik branch, sharing the xx
                        ' counter.
                        If DateDiff(DateInterval.Hour, posledniOvereni, Now) >= Nastaveni.Globalni.WsBatchExclude Then
                            lblZpracovavaSe.Text = oEksubFx.Nazev
                            Me.Refresh()

                            Dim vysledek As Integer = CInt(oEksubFx.OveritVIsir())
                            If vysledek > 0 Then
                                _pocetNalezenych += 1
                            End If
                            xx += 1
                            If xx >= Nastaveni.Globalni.WsBatchSize Then
                                xx = 0
                                Threading.Thread.Sleep(Nastaveni.Globalni.WsBatchPause * 1000)
                            End If
                        Else
                            zzPreskoceno += 1
                        End If
                    End If

                End If

                ' Updated for every item, skipped or not.
                lblNalezenoZaznamu.Text = _pocetNalezenych.ToString
            Next

            _IsRunning = False
            btnOverit.Text = "&Spustit ověřování"
            btnOverit.BackColor = Color.LightGray
            pgbProgress.Value = 0
            lblPocet.Text = ""
            lblZpracovavaSe.Text = "Ověření dokončeno"
            ' The label is made visible at the start of the run but gets its text only when
            ' something was skipped.
            If zzPreskoceno > 0 Then
                lblVynechano.Text = "Neověřeno " & zzPreskoceno.ToString & " záznamů (byly kontrolovány před méně než " & Nastaveni.Globalni.WsBatchExclude.ToString & " hod)"
                lblVynechano.Visible = True
            End If
            Cursor = Cursors.Default
        End If

    End Sub

    Private Sub btnOverit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOverit.Click
        ' A click while running does not start a nested run; it only asks the loop to stop.
        If _IsRunning = True Then
            _InterruptRequested = True
        Else
            OveritHromadne()
        End If
        ' Keeps the dialog open whatever the button's DialogResult setting.
        Me.DialogResult = Windows.Forms.DialogResult.None
    End Sub

    Private Sub btnStorno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStorno.Click
        ' Cancel is the only path shown here that ends the dialog.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
