''' <summary>
''' Adds a text column to a grid, bound to the given data property, with the given name, width and
''' cell alignment.
''' </summary>
Module UiTools
    Friend Sub PridejSloupec(ByVal dgv As DataGridView, ByVal Nazev As String, ByVal Properta As String, ByVal Sirka As Integer, ByVal Zarovnani As DataGridViewContentAlignment)
        Dim dgvColumnNDoch As New DataGridViewTextBoxColumn
        With dgvColumnNDoch
            .Name = Nazev
            .DataPropertyName = Properta
            .Width = Sirka
            .DefaultCellStyle.Alignment = Zarovnani
        End With

        With dgv
            .Columns.Add(dgvColumnNDoch)
            .Columns(.Columns.Count - 1).Width = Sirka
        End With
    End Sub
End Module
