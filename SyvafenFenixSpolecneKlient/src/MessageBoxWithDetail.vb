''' <summary>
''' Shows a modal WinForms message with an icon, a message text, a hidden read-only detail box and a
''' set of result buttons, then returns the button that ended it. The caller sets Title, Message,
''' Detailtext and IconType on MessageBoxWithDetail, then calls ShowDialog with one of these button
''' sets. The Podrobnosti button shows or hides the detail box and switches the client height
''' between 140 and 372 px. If the window is closed without a result button, the result is that of
''' the last button in the set.
''' </summary>
Public Enum MessageBoxWithDetailButtons
    OK = 0
    OK_Cancel = 1
    YesNo = 2
End Enum

''' <summary>
''' When the window is closed without a result button, ShowDialog returns OK for the OK set, Cancel
''' for OK_Cancel and No for YesNo.
''' </summary>
Public Enum MessageBoxWithDetailResult
    OK = 0
    Cancel = 1
    Yes = 2
    No = 3
End Enum

''' <summary>
''' Zpráva s ikonou a rozbalitelným podrobným textem (např. výpis výjimky pro podporu).
''' </summary>
Public Class MessageBoxWithDetail
    Public Property Title As String = ""
    Public Property Message As String = ""
    Public Property Detailtext As String = ""
    Public Property IconType As MessageBoxIcon = MessageBoxIcon.Information

    Public Function ShowDialog(ByVal tlacitka As MessageBoxWithDetailButtons) As MessageBoxWithDetailResult
        Using frm As New Form With {.Text = Title, .StartPosition = FormStartPosition.CenterScreen, .ClientSize = New Size(520, 140),
                                    .FormBorderStyle = FormBorderStyle.Sizable, .MinimizeBox = False, .MaximizeBox = False}
            Dim lblZprava As New Label With {.Text = Message, .Left = 60, .Top = 12, .Width = 450, .Height = 60}
            ' Any other IconType, including None, falls back to the information icon.
            Dim ikona As Icon = SystemIcons.Information
            Select Case IconType
                Case MessageBoxIcon.Error : ikona = SystemIcons.Error
                Case MessageBoxIcon.Warning : ikona = SystemIcons.Warning
                Case MessageBoxIcon.Question : ikona = SystemIcons.Question
            End Select
            Dim picIkona As New PictureBox With {.Image = ikona.ToBitmap(), .Left = 12, .Top = 12, .Width = 36, .Height = 36}
            ' Top 140 equals the collapsed client height. The box is anchored on all sides, so it
            ' stretches when the user resizes the expanded window.
            Dim txtDetail As New TextBox With {.Text = Detailtext, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both,
                                               .Left = 12, .Top = 140, .Width = 496, .Height = 220, .Visible = False,
                                               .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom}
            Dim btnDetail As New Button With {.Text = "Podrobnosti >>", .Left = 12, .Top = 100, .Width = 110}
            AddHandler btnDetail.Click, Sub()
                                            txtDetail.Visible = Not txtDetail.Visible
                                            ' 372 is the 140 px base plus the 220 px box plus a 12
                                            ' px margin.
                                            frm.ClientSize = New Size(frm.ClientSize.Width, If(txtDetail.Visible, 372, 140))
                                        End Sub
            frm.Controls.AddRange({lblZprava, picIkona, txtDetail, btnDetail})
            Dim vysledky As New List(Of KeyValuePair(Of String, MessageBoxWithDetailResult))
            Select Case tlacitka
                Case MessageBoxWithDetailButtons.OK
                    vysledky.Add(New KeyValuePair(Of String, MessageBoxWithDetailResult)("OK", MessageBoxWithDetailResult.OK))
                Case MessageBoxWithDetailButtons.OK_Cancel
                    vysledky.Add(New KeyValuePair(Of String, MessageBoxWithDetailResult)("OK", MessageBoxWithDetailResult.OK))
                    vysledky.Add(New KeyValuePair(Of String, MessageBoxWithDetailResult)("Zrušit", MessageBoxWithDetailResult.Cancel))
                Case MessageBoxWithDetailButtons.YesNo
                    vysledky.Add(New KeyValuePair(Of String, MessageBoxWithDetailResult)("Ano", MessageBoxWithDetailResult.Yes))
                    vysledky.Add(New KeyValuePair(Of String, MessageBoxWithDetailResult)("Ne", MessageBoxWithDetailResult.No))
            End Select
            ' This default is kept when the window closes without a button click; no CancelButton
            ' is set, so Esc does not close it.
            Dim vysledek As MessageBoxWithDetailResult = vysledky(vysledky.Count - 1).Value
            For i As Integer = 0 To vysledky.Count - 1
                Dim v = vysledky(i)
                ' Buttons are right-aligned: the last one is at 428 and each earlier one is 86 px
                ' further left. For YesNo, Ano is at 342 and Ne at 428, which ends 12 px from the
                ' 520 px edge.
                Dim btn As New Button With {.Text = v.Key, .Width = 80, .Top = 100, .Left = 428 - (vysledky.Count - 1 - i) * 86}
                AddHandler btn.Click, Sub()
                                          ' v is declared inside the loop, so each handler
                                          ' captures its own pair rather than the last one.
                                          vysledek = v.Value
                                          frm.Close()
                                      End Sub
                frm.Controls.Add(btn)
            Next
            ' The dialog result is ignored; only vysledek, set by the clicked button's handler, is
            ' returned.
            frm.ShowDialog()
            Return vysledek
        End Using
    End Function
End Class
