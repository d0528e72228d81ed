' A search form that turns the filled-in fields into an IsirWsCuzkParams query and sends it to the
' ISIR web service through the shared WsIsirCuzkComm instance. It binds the returned
' isirWsCuzkData array to the grid with a fixed set of columns. The search handler shows the info
' label and wait cursor for the length of the call, then updates the row counter by calling the
' selection handler directly. The detail button, also reached by double-clicking the grid, opens
' the chosen record either by its detail URL or by a search on its identifiers.
Imports Syvafen.Fenix.IRE.UI.UiTools
Imports Syvafen.Fenix.IRE.Business
Imports Syvafen.Fenix.IRE.Business.WsIsir2


Public Class frmNajdiSubjektyIsir

    Public Sub New(ByVal helpNamespace As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        dtpDatumNarozeni.Value = DateAdd(DateInterval.Year, -30, Now)

        hlpProvider1.HelpNamespace = helpNamespace
    End Sub

    Private Sub frmNajdiSubjektyIsir_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Helper.ZobrazTema(Me, Me.Name)
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        Dim query As IsirWsCuzkParams
        Dim data As isirWsCuzkData()

        Me.Cursor = Cursors.WaitCursor

        lblInfo.Visible = True
        btnDetail.Enabled = False
        ' The service call runs on the UI thread and blocks it, so the form is repainted first to
        ' make the info label visible during the wait.
        Me.Refresh()

        query = New IsirWsCuzkParams

        With query
            .Ic = txtIco.Text
            .RodneCislo = txtRc.Text

            .DruhVec = txtDruhVeci.Text

            If chkVecSpecified.Checked Then
                ' Val reads the leading number and ignores the rest, so "12abc" gives 12 and text
                ' with no leading digits gives 0. When the box is unticked, the property keeps its
                ' default.
                .BcVec = CInt(Val(txtVec.Text))
            End If

            If chkRocnikSpecified.Checked Then
                .Rocnik = CInt(Val(txtRocnik.Text))
            End If


            .NazevOsoby = txtNazev.Text
            .Jmeno = txtJmeno.Text

            If chkDatNarozeniSpecified.Checked Then
                .DatumNarozeni = dtpDatumNarozeni.Value
            End If

            .MaxPocetVysledku = CInt(nudMaxPocet.Value)
            .FiltrAktualniRizeni = False
        End With

        Try
            data = WsIsirCuzkComm.Instance.GetIsirWsCuzkData(query)
        Catch ex As Exception
            lblInfo.Visible = False
            Me.Cursor = Cursors.Default
            Throw New Exception("Nastala chyba při komunikaci s webovou službou ISIR: " & ex.Message, ex)
        End Try

        If data Is Nothing Then
            dgvData.DataSource = Nothing
        Else
            With dgvData

                .DataSource = data

                .AutoGenerateColumns = False
                .RowHeadersVisible = False

                ' Columns are cleared and added again on every search, so repeated searches do not
                ' pile up duplicate columns.
                .Columns.Clear()

                PridejSloupec(dgvData, "IČO", "ic", 30, DataGridViewContentAlignment.MiddleCenter, True)
                PridejSloupec(dgvData, "Rodné č.", "rc", 100, DataGridViewContentAlignment.MiddleLeft, True)
                PridejSloupec(dgvData, "Datum nar.", "datumNarozeni", 100, DataGridViewContentAlignment.MiddleLeft, True)
                PridejSloupec(dgvData, "Stav", "druhStavKonkursu", 100, DataGridViewContentAlignment.MiddleCenter, True)
                PridejSloupec(dgvData, "Osoba", "nazevOsoby", 100, DataGridViewContentAlignment.MiddleCenter, True)
                PridejSloupec(dgvData, "Jméno", "jmeno", 100, DataGridViewContentAlignment.MiddleCenter, True)
                PridejSloupec(dgvData, "Tit.před", "titulPred", 100, DataGridViewContentAlignment.MiddleCenter, True)
                PridejSloupec(dgvData, "Tit.za", "titulZa", 100, DataGridViewContentAlignment.MiddleLeft, True)
                PridejSloupec(dgvData, "Město", "mesto", 100, DataGridViewContentAlignment.MiddleLeft, True)
                PridejSloupec(dgvData, "Ulice", "ulice", 100, DataGridViewContentAlignment.MiddleLeft, True)
                PridejSloupec(dgvData, "Č.p.", "cisloPopisne", 100, DataGridViewContentAlignment.MiddleLeft, True)
                PridejSloupec(dgvData, "Okres", "okres", 100, DataGridViewContentAlignment.MiddleLeft, True)
                PridejSloupec(dgvData, "Název", "nazevOrganizace", 80, DataGridViewContentAlignment.MiddleLeft, True)
                PridejSloupecUrl(dgvData, "Detail řízení v ISIR", "urlDetailRizeni", 200, DataGridViewContentAlignment.MiddleLeft, Nothing, True)

                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

                ' The detail button is enabled only when binding produced a current row. An empty
                ' result array leaves it disabled.
                If .CurrentRow IsNot Nothing Then
                    btnDetail.Enabled = True
                End If
            End With
        End If

        ' This call refreshes the position label even when no selection event fires, for example
        ' when the result is Nothing and the grid is emptied.
        dgvData_SelectionChanged(sender, e)

        lblInfo.Visible = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub chkDatNarozeni_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDatNarozeniSpecified.CheckedChanged
        dtpDatumNarozeni.Enabled = chkDatNarozeniSpecified.Checked
        If dtpDatumNarozeni.Enabled Then
            dtpDatumNarozeni.Focus()
        End If
    End Sub

    Private Sub dgvData_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvData.DoubleClick
        btnDetail_Click(sender, e)
    End Sub

    Private Sub dgvData_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvData.SelectionChanged
        lblPocet.Text = DejPoziciRadku(dgvData, "")
    End Sub

    Private Sub btnDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDetail.Click
        If dgvData.CurrentRow IsNot Nothing Then
            ' DataBoundItem is the element of the bound array behind the current row.
            Dim data As isirWsCuzkData = DirectCast(dgvData.CurrentRow.DataBoundItem, isirWsCuzkData)

            If data IsNot Nothing Then
                ' A stored detail URL is preferred. Without one, the record's IČO, birth number
                ' and name are used to search instead.
                If Not String.IsNullOrEmpty(data.urlDetailRizeni) Then
                    OpenWebIsirSubjektu(data.urlDetailRizeni)
                Else
                    SearchWebIsirSubjektu(data.ic, data.rc, data.nazevOsoby)
                End If
            End If
        End If
    End Sub

    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIco.KeyPress, txtRc.KeyPress, txtDruhVeci.KeyPress, txtVec.KeyPress, txtRocnik.KeyPress, nudMaxPocet.KeyPress, txtNazev.KeyPress, txtJmeno.KeyPress, cboStavRizeni.KeyPress, dtpDatumNarozeni.KeyPress
        ' reseni zasekavani textboxu a vyvolani tlacitka hledat po stisku enteru

        Select Case e.KeyChar
            ' Enter is turned into a Tab, so focus moves to the next control. Any other key goes
            ' to the empty Case Else and the control handles it as usual.
            Case ControlChars.Cr
                SendKeys.Send("{TAB}")
            Case Else
        End Select
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' This opens a fixed page inside the help namespace passed to the constructor, whereas F1
        ' goes through Helper.ZobrazTema with the form name.
        Help.ShowHelp(Me, hlpProvider1.HelpNamespace, "frmNajdiSubjektyIsir.htm")
    End Sub

End Class
