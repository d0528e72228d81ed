''' <summary>
''' Majitel (organizace, za kterou se v programu pracuje) z tabulky majitel.
''' </summary>
Public Class Majitel
    Public Property Ico As Decimal
    Public Property NazevOrg As String = ""

    Public Overrides Function ToString() As String
        ' Used as the ListBox item text, e.g. "Firma (12345678)".
        Return NazevOrg & " (" & Ico.ToString() & ")"
    End Function

    ''' <summary>
    ''' Jediného majitele vrátí hned, z více nabídne výběr (předvybraný je aktuální).
    ''' Zrušený výběr nebo žádný majitel vrací Nothing.
    ''' </summary>
    Public Shared Function VyberMajitele(ByVal connStr As String, ByVal aktualni As Majitel) As Majitel
        Dim seznam As New List(Of Majitel)
        Using cn As New OleDbConnection(connStr)
            cn.Open()
            Using cmd As New OleDbCommand("SELECT ico, nazev_org FROM majitel ORDER BY nazev_org", cn)
                Using rdr As OleDbDataReader = cmd.ExecuteReader()
                    While rdr.Read()
                        ' CDec throws for a NULL ico, which ends the whole method.
                        seznam.Add(New Majitel With {.Ico = CDec(rdr(0)), .NazevOrg = DbVal.ToStr(rdr(1)).Trim()})
                    End While
                End Using
            End Using
        End Using
        If seznam.Count = 0 Then Return Nothing
        ' With one owner no dialog appears, even when aktualni is a different owner.
        If seznam.Count = 1 Then Return seznam(0)
        Using frm As New Form With {.Text = "Výběr majitele", .StartPosition = FormStartPosition.CenterParent,
                                    .Width = 400, .Height = 300, .FormBorderStyle = FormBorderStyle.FixedDialog}
            Dim lst As New ListBox With {.Dock = DockStyle.Fill}
            Dim btnOK As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
            lst.Items.AddRange(seznam.ToArray())
            ' FindIndex gives -1 when the current owner is not in the list; the next line then
            ' selects the first row.
            If aktualni IsNot Nothing Then lst.SelectedIndex = seznam.FindIndex(Function(m) m.Ico = aktualni.Ico)
            If lst.SelectedIndex < 0 Then lst.SelectedIndex = 0
            frm.Controls.Add(lst)
            frm.Controls.Add(btnOK)
            frm.AcceptButton = btnOK
            ' Closing the window by its title bar returns Cancel, which gives Nothing just like an
            ' empty table.
            If frm.ShowDialog() <> DialogResult.OK Then Return Nothing
            Return CType(lst.SelectedItem, Majitel)
        End Using
    End Function
End Class
