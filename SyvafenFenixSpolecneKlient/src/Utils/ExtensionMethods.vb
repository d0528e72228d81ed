Imports System.Runtime.CompilerServices

Namespace Utils

    ''' <summary>
    ''' Extension method, so callers write grid.SetDataSourceKeepSortOrder(list).
    ''' </summary>
    Public Module ExtensionMethods

        ''' <summary>
        ''' Naváže nový seznam do gridu a zachová řazení podle sloupce, který byl seřazen předtím.
        ''' </summary>
        <Extension()>
        Public Sub SetDataSourceKeepSortOrder(ByVal dgv As DataGridView, ByVal seznam As Object)
            ' The column name and direction are captured before rebinding, so the previous sort
            ' can be applied again afterwards.
            Dim sloupec As String = If(dgv.SortedColumn Is Nothing, Nothing, dgv.SortedColumn.Name)
            Dim poradi As SortOrder = dgv.SortOrder
            dgv.DataSource = seznam
            ' The sort is reapplied only if the new binding has a column of the same name. A grid
            ' sorted by "Nazev" descending stays descending after the new list is bound.
            If sloupec IsNot Nothing AndAlso poradi <> SortOrder.None AndAlso dgv.Columns.Contains(sloupec) Then
                dgv.Sort(dgv.Columns(sloupec), If(poradi = SortOrder.Ascending, System.ComponentModel.ListSortDirection.Ascending,
                                                  System.ComponentModel.ListSortDirection.Descending))
            End If
        End Sub

    End Module

End Namespace
