Imports System.Collections.Generic, System.Text
Imports System.Windows.Forms

''' <summary>
''' Shared helpers for grid columns, grid search, opening addresses and status texts.
''' </summary>
Public Class UiTools
    Public Const FORMAT_DATUM_CZ As String = "dd.MM.yyyy"

    ''' <summary>Přidá do gridu sloupec s dodaným názvem</summary>
    Public Shared Function PridejSloupec(ByVal dgv As DataGridView, _
                                         ByVal nazev As String, _
                                         ByVal nazevProperty As String, _
                                         ByVal sirka As Integer, _
                                         ByVal zarovnani As DataGridViewContentAlignment, _
                                         Optional ByVal toolTipText As String = Nothing, _
                                         Optional ByVal viditelny As Boolean = True) As DataGridViewTextBoxColumn
        ' Returns the column so callers can style it further, as PridejSloupecUrl does.
        Dim sloupec As New DataGridViewTextBoxColumn
        With sloupec
            .Name = nazev
            .DataPropertyName = nazevProperty
            .Width = sirka
            With .DefaultCellStyle
                .Alignment = zarovnani
            End With
            .ToolTipText = toolTipText
        End With
        dgv.Columns.Add(sloupec)
        ' A hidden column still binds its DataPropertyName.
        sloupec.Visible = viditelny

        Return sloupec
    End Function

    ''' <summary>Přidá do gridu sloupec s dodaným názvem, formátovaný jako URL adresa (s podtržením a modrým písmem)</summary>
    Public Shared Sub PridejSloupecUrl(ByVal dgv As DataGridView, _
                                       ByVal nazev As String, _
                                       ByVal nazevProperty As String, _
                                       ByVal sirka As Integer, _
                                       ByVal zarovnani As DataGridViewContentAlignment, _
                                       Optional ByVal toolTipText As String = Nothing, _
                                       Optional ByVal viditelny As Boolean = True)
        Dim sloupec As DataGridViewTextBoxColumn = PridejSloupec(dgv, _
                                                                 nazev, _
                                                                 nazevProperty, _
                                                                 sirka, _
                                                                 zarovnani, _
                                                                 toolTipText, _
                                                                 viditelny)
        With sloupec
            .DefaultCellStyle.ForeColor = Drawing.Color.Blue
            ' InheritedStyle is read after the column joins the grid, so family and size come from
            ' the grid. The style becomes plain underline, replacing bold or italic.
            .DefaultCellStyle.Font = New Drawing.Font(If(.InheritedStyle.Font, dgv.Font).FontFamily, If(.InheritedStyle.Font, dgv.Font).Size, FontStyle.Underline)
        End With
    End Sub

    ''' <summary>Přidá do gridu sloupec s dodaným názvem typu CheckBox (možnost třídění podle stisku sloupce)</summary>
    Public Shared Sub PridejSloupecCheckBox(ByVal dgv As DataGridView, _
                                       ByVal nazev As String, _
                                       ByVal nazevProperty As String, _
                                       ByVal sirka As Integer, _
                                       ByVal zarovnani As DataGridViewContentAlignment, _
                                       Optional ByVal toolTipText As String = Nothing)
        Dim sloupec As New DataGridViewCheckBoxColumn
        With sloupec
            .Name = nazev
            .DataPropertyName = nazevProperty
            .Width = sirka
            With .DefaultCellStyle
                .Alignment = zarovnani
            End With
            ' Checkbox columns are not sortable by default. Automatic lets a header click sort
            ' them.
            .SortMode = DataGridViewColumnSortMode.Automatic
            .ToolTipText = toolTipText
        End With
        dgv.Columns.Add(sloupec)
    End Sub

    ''' <summary>Pokud je aktuální hodnota buňky hodnota http, projde metoda vrací metodu True</summary>
    Public Shared Function IsCurrentCellUrl(ByVal dgv As DataGridView) As Boolean
        ' Only cells whose value type is String can count as an address.
        If dgv.CurrentCell IsNot Nothing AndAlso dgv.CurrentCell.Value IsNot Nothing AndAlso dgv.CurrentCell.ValueType Is GetType(System.String) Then
            Dim hodnota As String = dgv.CurrentCell.Value.ToString
            If hodnota.Length > 10 AndAlso ("http" = hodnota.Substring(0, 4).ToLower) Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>Pokud je aktuální hodnota buňky hodnota http, otevře v prohlížeči převzatou adresu</summary>
    Public Shared Function OpenWebIsirFromCurrentCell(ByVal dgv As DataGridView) As Boolean
        If IsCurrentCellUrl(dgv) Then
            ' True means an open was started, not that a page loaded.
            OpenWebIsirSubjektu(dgv.CurrentCell.Value.ToString)
            Return True
        End If
        Return False
    End Function

    Public Shared Function OpenWebUrl(ByVal url As String) As Boolean
        If Not (String.IsNullOrEmpty(url)) Then
            ' The shell opens the string with its default handler, so any path or address it
            ' accepts is started.
            System.Diagnostics.Process.Start(url)
            Return True
        End If
        Return False
    End Function

    Public Shared Sub SearchWebIsirSubjektu(ByVal icoSubjektu As String, ByVal rcSubjektu As String, ByVal nazevSubjektu As String)
        ' Modal. Using disposes the form once it closes.
        Using frm As New FrmWebSearcher(icoSubjektu, rcSubjektu, nazevSubjektu)
            frm.ShowDialog()
        End Using
    End Sub

    Public Shared Sub OpenWebIsirSubjektu(ByVal url As String)
        OpenWebUrl(url)
    End Sub

    ''' <summary>Na daném sloupci v dodaném gridu hledá data začínající hodnotou (spíše kvůli ID likvidátora, které je zde uváděno bez textu jména) a následně oznámí úplnou položku v gridu (tedy včetně dodané a třeba i delší).</summary>
    ''' <param name="hledat">Hledaná hodnota</param>
    ''' <param name="dgv">Prohledávaný grid</param>
    ''' <param name="idxSloupecNumumericky">Pořadové číslo sloupce s numerikcouu hodnotou (ID odpovědného pracovníka)</param>
    ''' <param name="idxSloupecStringovy">Pořadové číslo sloupce se stringovou hodnotou (simejlová adresa pracovníka)</param>
    ''' <returns>Pravda, pokud byl nalezen právě jeden záznam, který začíná na dodanou hodnotu</returns>
    Public Shared Function NajdiVGriduAOznac(ByVal hledat As String, ByVal dgv As DataGridView, ByVal idxSloupecNumumericky As Int16, ByVal idxSloupecStringovy As Int16) As Boolean
        ' A flag, not a count: it becomes True at the first match.
        Dim cnt As Boolean = False
        ' An empty string returns False without touching the grid. hledat must not be Nothing.
        If hledat.Length > 0 Then
            Cursor.Current = Windows.Forms.Cursors.WaitCursor
            Dim polozka_mista As Int16 = idxSloupecStringovy               'Preferuji hledání podle jména
            ' "123" searches the numeric column and "nov" the text column. Either way the current
            ' cell is placed in the text column.
            If IsNumeric(hledat) Then polozka_mista = idxSloupecNumumericky 'Při numerické hodnotě však hledám podle ID likvidátora
            For Each radek As DataGridViewRow In dgv.Rows
                ' Culture-aware prefix match, ignoring case. Only the first matching row is
                ' marked. Earlier selections are not cleared.
                If (radek.Cells(polozka_mista).Value IsNot Nothing AndAlso radek.Cells(polozka_mista).Value.ToString.StartsWith(hledat, StringComparison.CurrentCultureIgnoreCase)) Then
                    radek.Selected = True
                    dgv.CurrentCell = radek.Cells(idxSloupecStringovy)
                    dgv.FirstDisplayedScrollingRowIndex = radek.Index
                    cnt = True
                    dgv.Focus()
                    Exit For
                End If
            Next
            Cursor.Current = Windows.Forms.Cursors.Default
        End If
        Return cnt
    End Function

    Public Shared Sub CukniGridem(ByRef dgv As DataGridView)
        With dgv
            ' Needs at least two rows and two columns. Setting the cell the grid already holds
            ' changes nothing, so the detour through (1,1) makes the grid register a real move to
            ' (0,0).
            If (.DataSource IsNot Nothing) AndAlso (.Rows.Count > 1) AndAlso (.Columns.Count > 1) Then
                .CurrentCell = .Rows(1).Cells(1)
                .CurrentCell = .Rows(0).Cells(0)
            End If
        End With
    End Sub

    Public Shared Function DejPoctyRadku(ByVal dgv As DataGridView, Optional ByVal Lejbl As String = "vybráno") As String
        ' Three of twenty rows selected gives "(vybráno 3 z 20)".
        Return "(" & Lejbl & " " & dgv.SelectedRows.Count & " z " & dgv.Rows.Count & ")"
    End Function
    Public Shared Function DejPoziciRadku(ByVal dgv As DataGridView, Optional ByVal Lejbl As String = "pozice") As String
        If dgv.CurrentRow Is Nothing Then
            Return ""
        ElseIf Lejbl = "" Then
            ' Position is 1-based: row index 4 of 20 gives "5/20".
            Return (dgv.CurrentRow.Index + 1).ToString & "/" & dgv.Rows.Count.ToString
        Else
            Return "(" & Lejbl & " " & (dgv.CurrentRow.Index + 1).ToString & " z " & dgv.Rows.Count.ToString & ")"
        End If
    End Function

    ''' <summary>Vrací počty vybraných nebo pozici toleskopického kurzoru</summary>
    Public Shared Function DejPoctyNeboPozici(ByVal dgv As DataGridView, Optional ByVal Lejbl As String = "") As String
        ' Zero or one selected row shows the position, more show the counts. With the default
        ' empty label, counts read "( 3 z 20)".
        If dgv.SelectedRows.Count > 1 Then  'Pokud mám do gridu rozkliknut mnoho zápisů, uvedu počty vybraných
            Return DejPoctyRadku(dgv, Lejbl)
        Else                                'Pokud ne, uvedu pozici toleskopického kurzoru
            Return DejPoziciRadku(dgv, Lejbl)
        End If
    End Function

End Class
