''' <summary>
''' Pomocné funkce pro gridy. Sloupce, pozice a hledání v gridu (PridejSloupec, DejPoziciRadku …)
''' drží třída Syvafen.Fenix.IRE.UI.UiTools (070); zde jsou jen pomocníci, které volá 069.
''' </summary>
Public Module UiTools

    ''' <summary>Přidá do gridu textový sloupec s dodaným názvem</summary>
    Public Sub AddDgvClmnTextBox(ByRef dgv As DataGridView, ByVal nazev As String, ByVal nazevProperty As String,
                                 ByVal sirka As Integer, ByVal zarovnani As DataGridViewContentAlignment, ByVal viditelny As Boolean)
        Dim sloupec As New DataGridViewTextBoxColumn
        With sloupec
            .Name = nazevProperty
            .HeaderText = nazev
            .DataPropertyName = nazevProperty
            .Width = sirka
            .DefaultCellStyle.Alignment = zarovnani
        End With
        dgv.Columns.Add(sloupec)
        sloupec.Visible = viditelny
    End Sub

    ''' <summary>Sloupec vyplní šířku gridu, kterou ostatní viditelné sloupce nechávají volnou</summary>
    Public Sub AutoSizeDgvTextColumn(ByRef dgv As DataGridView, ByVal indexSloupce As Integer)
        dgv.Columns(indexSloupce).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub

End Module
