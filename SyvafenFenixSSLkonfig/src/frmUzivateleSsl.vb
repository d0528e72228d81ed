Imports Syvafen.Fenix.SSL.eObec.SslConnector
Imports Syvafen.Fenix.SSL.eObec

Public Class frmUzivateleSsl

    ''' <summary>
    ''' Index of the password cell; it is masked both in display and while editing, but only for the
    ''' Ginis type.
    ''' </summary>
    Private Const _cnstPasswordColumn As Integer = 5
    ''' <summary>
    ''' Index of the department (odbor) cell, which the odbor button copies from the current row to
    ''' the other rows.
    ''' </summary>
    Private Const _cnstIxsExtColumn As Integer = 4

    Private _conStr As String
    Private _typSSL As ETypSSL

    ''' <summary>
    ''' Stores the connection string and service type used by every later load and save. The combo
    ''' is filled with all ETypSSL values and preset to the given type. The odbor button stays
    ''' visible only for eObec.
    ''' </summary>
    Friend Sub New(conStr As String, typSSL As ETypSSL)

        InitializeComponent()

        _conStr = conStr
        _typSSL = typSSL

        cboTypSsl.DataSource = System.Enum.GetValues(GetType(SSL.eObec.SslConnector.ETypSSL))
        cboTypSsl.SelectedItem = typSSL

        If _typSSL <> ETypSSL.eObec Then
            btnOdbor.Visible = False
        End If
    End Sub

    Private Function dgv(ByVal rad As Integer, slp As Int32) As String
        Return dgvUzivatele.Rows(rad).Cells(slp).FormattedValue
    End Function

    ''' <summary>
    ''' The grid's query comes from the combo's selected item, which the constructor set to the type
    ''' passed in.
    ''' </summary>
    Private Sub frmUzivateleSsl_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '1. V tabulce naplnit tabulku vybranými daty
        DbVal.VypisSelectDoGridu(dgvUzivatele, UzivatelSslList.DejSeznamSelect(cboTypSsl.SelectedItem), _conStr)

        '2. nastaví pole dle přávě prováděné operace (tj. doplnit zobrazení pro eObec x pro EZOP)
        For Each Sloupec As DataGridViewColumn In dgvUzivatele.Columns

            ' Columns 0 to 2 are read-only and columns 3 onward are editable.
            If Sloupec.Index < 3 Then
                Sloupec.ReadOnly = True
            Else
                Sloupec.ReadOnly = False
            End If

            If Not Sloupec.Index = 1 Or Not Sloupec.Index = 2 Then
                Sloupec.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Else
                Sloupec.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End If

            ' Column 0 is hidden but still read by ulozRadek as the first argument of
            ' AktualizujUzivatele.
            If Sloupec.Index = 0 Then
                Sloupec.Visible = False
            End If

            ' Programmatic sort mode means clicking a header does not re-sort the rows by itself.
            Sloupec.SortMode = DataGridViewColumnSortMode.Programmatic
        Next

        ' These run after the loop, so they override whatever alignment the loop gave columns 1
        ' and 2.
        dgvUzivatele.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        dgvUzivatele.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Every finished cell edit saves the whole row at once; there is no separate save button.
    ''' </summary>
    Private Sub dgvUzivatele_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvUzivatele.CellEndEdit
        ulozRadek(dgvUzivatele.Rows(e.RowIndex))
    End Sub

    ''' <summary>
    ''' Handling this event with an empty body suppresses the grid's default error dialog for cell
    ''' data errors.
    ''' </summary>
    Private Sub dgvUzivatele_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvUzivatele.DataError
        'pro nesmyslný chyby odchytí a neřeší
    End Sub

    Private Sub btnOdbor_Click(sender As Object, e As EventArgs) Handles btnOdbor.Click

        Dim odbor As String = dgvUzivatele.CurrentRow.Cells(_cnstIxsExtColumn).FormattedValue

        If (odbor = "") Then
            MsgBox("Pro aktuálního uživatele (" & dgvUzivatele.CurrentRow.Cells(1).FormattedValue & ") není nastaven odbor -> nelze nastavit odbor pro ostatní uživatele ")
            Exit Sub
        End If

        '2. Nutný dotaz, jestli opravdu chceme přepsat zvolený odbor všem
        If (MsgBox("Opravdu chcete pro všechny definované uživatele Spisové služby nastavit odbor na hodnotu <" & odbor & "> ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Dotaz") <> MsgBoxResult.No) Then

            '3. Pro každého definvovaného uživatele nastavit odbor a převzít stejně, jako při ručním uložení
            For Each radek As DataGridViewRow In dgvUzivatele.Rows

                If radek.Cells(3).FormattedValue <> "" Then
                    radek.Cells(_cnstIxsExtColumn).Value = odbor
                End If
                ulozRadek(radek)

            Next

            btnCancel.Focus()
        End If
    End Sub

    Private Sub ulozRadek(radek As DataGridViewRow)
        With radek
            ' Each type maps the cells to a different parameter layout. eObec sends columns 4 and
            ' 3 as formatted text with empty password fields. Ginis sends column 3, the password
            ' from column 5, and column 4 as the last argument. Ezop and Athena send column 4
            ' where Ginis sends the password. Any other type throws.
            Select Case _typSSL

                Case ETypSSL.eObec
                    Syvafen.Fenix.SSL.eObec.UzivatelSslList.AktualizujUzivatele(.Cells(0).FormattedValue, _typSSL, .Cells(4).FormattedValue, .Cells(3).FormattedValue, _conStr, String.Empty, String.Empty)

                Case ETypSSL.Ginis
                    Syvafen.Fenix.SSL.eObec.UzivatelSslList.AktualizujUzivatele(.Cells(0).Value, _typSSL, String.Empty, .Cells(3).Value.ToString(), _conStr, .Cells(_cnstPasswordColumn).Value.ToString(), .Cells(4).Value.ToString())

                Case ETypSSL.Ezop, ETypSSL.Athena
                    Syvafen.Fenix.SSL.eObec.UzivatelSslList.AktualizujUzivatele(.Cells(0).Value, _typSSL, String.Empty, .Cells(3).Value.ToString(), _conStr, .Cells(4).Value.ToString(), String.Empty)

                Case Else
                    Throw New NotImplementedException($"Typ spisové služby {_typSSL} není implementován")

            End Select

        End With
    End Sub

    '[Maskování hesla pro režim rEsms - Porovnat s Fenix86]
    Private Sub dgvUzivatele_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles dgvUzivatele.EditingControlShowing
        If dgvUzivatele.CurrentCell Is Nothing Then Return
        Dim tb As TextBox = TryCast(e.Control, TextBox)

        If Not tb Is Nothing Then
            ' The editing TextBox can be reused for other cells, so masking is cleared first and
            ' then set again only for the Ginis password column.
            tb.PasswordChar = String.Empty

            If _typSSL = ETypSSL.Ginis AndAlso dgvUzivatele.CurrentCell.ColumnIndex = _cnstPasswordColumn Then
                tb.PasswordChar = "*"c
            End If
        End If
    End Sub

    Private Sub dgvUzivatele_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles dgvUzivatele.CellFormatting
        If dgvUzivatele.CurrentCell Is Nothing Then Return

        ' Only the displayed text is replaced: a stored value "abc12" shows as "*****". The cell's
        ' Value stays unchanged, so ulozRadek still saves the real password.
        If _typSSL = ETypSSL.Ginis AndAlso e.ColumnIndex = _cnstPasswordColumn AndAlso Not e.Value Is Nothing Then
            e.Value = New String("*"c, e.Value.ToString().Length)
        End If
    End Sub
End Class
