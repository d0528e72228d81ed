''' <summary>
''' Přehled přihlašovacího profilu k databázi uloženého v INI souboru programu.
''' </summary>
Public Class frmLogonProfiles
    Inherits Form

    ''' <summary>
    ''' Details view is needed for the four columns to appear.
    ''' </summary>
    Public lvwProfily As New ListView With {.View = View.Details, .FullRowSelect = True, .Dock = DockStyle.Fill}

    Public Sub New()
        Text = "Přihlašovací profily"
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(520, 200)
        For Each s As String In {"Druh serveru", "Server", "Databáze", "Login"}
            lvwProfily.Columns.Add(s, 120)
        Next
        ' The INI file holds a single profile, so at most one row is listed. Nothing is listed
        ' when the file is missing, and the password is never shown.
        Dim profil As LogonProfile = SpojeniDb.GetLogonProfileFromIni()
        If profil IsNot Nothing Then
            ' The provider is shown by its enum name, for example "SQLOLEDB".
            lvwProfily.Items.Add(New ListViewItem({profil.Provider.ToString(), profil.Server, profil.Databaze, profil.Login}))
        End If
        Controls.Add(lvwProfily)
    End Sub
End Class
