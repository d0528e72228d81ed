Imports System.Reflection

' Members of the shared client library that the IRE module (014 IRE, 070 IREUI) calls: the grid
' helpers of UiTools, the row counts of the suite's MDI main window and the window size store.

''' <summary>
''' Grid helpers: a bound text column, the position of the current row and the count of the selected ones.
''' </summary>
Partial Public Module UiTools

    Public Function PridejSloupec(ByVal dgv As DataGridView, ByVal nazev As String, ByVal nazevProperty As String, ByVal sirka As Integer,
                                  ByVal zarovnani As DataGridViewContentAlignment, Optional ByVal toolTipText As String = Nothing,
                                  Optional ByVal viditelny As Boolean = True) As DataGridViewTextBoxColumn
        Dim sloupec As New DataGridViewTextBoxColumn With {.Name = nazev, .DataPropertyName = nazevProperty, .Width = sirka, .ToolTipText = toolTipText}
        sloupec.DefaultCellStyle.Alignment = zarovnani
        dgv.Columns.Add(sloupec)
        sloupec.Visible = viditelny
        Return sloupec
    End Function

    ''' <summary>"(vybráno 3 z 20)"</summary>
    Public Function DejPoctyRadku(ByVal dgv As DataGridView, Optional ByVal Lejbl As String = "vybráno") As String
        Return "(" & Lejbl & " " & dgv.SelectedRows.Count & " z " & dgv.Rows.Count & ")"
    End Function

    ''' <summary>"5/20" bez popisku, jinak "(pozice 5 z 20)"; prázdné bez aktuálního řádku.</summary>
    Public Function DejPoziciRadku(ByVal dgv As DataGridView, Optional ByVal Lejbl As String = "pozice") As String
        If dgv.CurrentRow Is Nothing Then Return ""
        If Lejbl = "" Then Return (dgv.CurrentRow.Index + 1).ToString & "/" & dgv.Rows.Count.ToString
        Return "(" & Lejbl & " " & (dgv.CurrentRow.Index + 1).ToString & " z " & dgv.Rows.Count.ToString & ")"
    End Function
End Module

''' <summary>
''' Hlavní MDI okno sady: počty vybraných řádků pro stavové řádky seznamů.
''' </summary>
Public Class mdiMain
    Inherits mdiPredek

    Public Shared Function DejPoctyRadku(ByVal dgv As DataGridView, Optional ByVal Lejbl As String = "vybráno") As String
        Return UiTools.DejPoctyRadku(dgv, Lejbl)
    End Function
End Class

''' <summary>
''' Velikost okna v registru programu (klíče Width, Height, MdiMax v podklíči se jménem formuláře).
''' </summary>
Public Class FormStateSaver

    Public Shared Sub Ulozit(ByVal frm As Form)
        Dim app As String = If(Assembly.GetEntryAssembly(), Assembly.GetExecutingAssembly()).GetName().Name
        If frm.WindowState = FormWindowState.Normal OrElse frm.IsMdiContainer Then
            Registr.PisReg(app, "Width", frm.Width.ToString(), Microsoft.Win32.RegistryValueKind.String, frm.Name)
            Registr.PisReg(app, "Height", frm.Height.ToString(), Microsoft.Win32.RegistryValueKind.String, frm.Name)
        End If
        If frm.IsMdiContainer Then
            Registr.PisReg(app, "MdiMax", If(frm.WindowState = FormWindowState.Maximized, "1", "0"), Microsoft.Win32.RegistryValueKind.String, frm.Name)
        End If
    End Sub
End Class
