' Lets the user drive the PDFmaker library through buttons: one converts any picked file and
' reports the saved path, one opens the converter's settings, one signs a chosen PDF, and Escape
' quits. Each handler creates its own Converter or Signer, so the buttons share no state.
Imports Syvafen.Fenix.PDFmaker

Public Class Form1
  ''' <summary>
  ''' Scans every installed printer for the exact name "Print2PDF" and returns it, or an empty
  ''' string if no printer matches.
  ''' </summary>
  Private Function DejPrtPrint2PDF() As String
    Dim res As String = ""
    For Each item As String In Printing.PrinterSettings.InstalledPrinters
      If (item = "Print2PDF") Then res = item
    Next
    Return res
  End Function

  Private Sub Form1_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated, MyBase.Shown
  End Sub

  Private Sub Form1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    ' Escape ends the whole application, not just this form.
    If e.KeyChar = Chr(Keys.Escape) Then Application.Exit()
  End Sub

  Private Sub btnConvert2PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvert2PDF.Click
    Dim Browse As New OpenFileDialog
    If Browse.ShowDialog = Windows.Forms.DialogResult.OK Then
      Dim fn As String = New PDFmaker.Converter().KonvertujSoubor(Browse.FileName)
      ' The converter's result doubles as status: an empty path means the conversion failed.
      If fn.Length > 0 Then
        MsgBox("Uloženo do: " + fn)
      Else
        MsgBox("Konverze se nezdařila", MsgBoxStyle.Exclamation, "Pozor")
      End If
    End If
  End Sub

  Private Sub btnNastaveni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNastaveni.Click
    Dim c As New PDFmaker.Converter
    c.NastavKonfiguraci()
  End Sub

  Private Sub btnTiskDoPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTiskDoPDF.Click
  End Sub

  Private Sub btnPodepsat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPodepsat.Click
    Dim Browse As New OpenFileDialog
    With Browse
      .Title = "Vyberte PDF dokument určený k podepsání:"
      .Multiselect = False
      .ShowHelp = True
      .Filter = "PDF soubory (*.pdf)|*.pdf"
      .FilterIndex = 0
      .RestoreDirectory = True
    End With

    If Browse.ShowDialog() = Windows.Forms.DialogResult.OK Then
      Dim path As String = Browse.FileName
      ' A fresh Signer is made per click, so nothing carries over between signings.
      Dim S As New Signer
      S.PodepsatPDF(path, False)
    End If
  End Sub

  Private Sub btnTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTest.Click

    MsgBox(New Converter().DejTempPath())


  End Sub
End Class
