Imports System.Reflection

''' <summary>
''' Informace o aplikaci (název nastaví volající do lblNazevApp); slouží i jako úvodní okno.
''' </summary>
Public Class frmAbout
    Inherits Form

    ''' <summary>
    ''' The fields are public, so the caller sets lblNazevApp.Text before showing the form.
    ''' </summary>
    Public lblNazevApp As New Label With {.Font = New Font(FontFamily.GenericSansSerif, 14, FontStyle.Bold), .AutoSize = False}
    Public lblVerze As New Label With {.AutoSize = False}
    ''' <summary>
    ''' Because the button's DialogResult is OK, clicking it closes the form when shown with
    ''' ShowDialog, with no click handler needed.
    ''' </summary>
    Public btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}

    Public Sub New()
        Text = "O aplikaci"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(420, 180)
        Dim asm As Assembly = If(Assembly.GetEntryAssembly(), Assembly.GetExecutingAssembly())
        lblNazevApp.SetBounds(12, 50, 396, 30)
        lblVerze.SetBounds(12, 90, 396, 40)
        ' Environment.Version is the CLR version, which can differ from the .NET Framework release
        ' number.
        lblVerze.Text = asm.GetName().Name & ", verze " & asm.GetName().Version.ToString() & vbCrLf &
                        ".NET " & Environment.Version.ToString()
        btnOK.SetBounds(330, 145, 80, 26)
        Controls.AddRange({lblNazevApp, lblVerze, btnOK})
        ' Pressing Enter clicks OK.
        AcceptButton = btnOK
    End Sub
End Class
