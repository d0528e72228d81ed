' Shows a dialog with the insolvency-register records found for one subject, either an economic
' subject or a debtor, depending on which constructor is used. The constructor asks the subject to
' run its register check, binds the returned LastIsirData array to the grid with a fixed set of
' columns, and makes the first row current. Each selection change copies the bound record into the
' detail text boxes and stores the state id in txtStavKonkursu.Tag. It then colours the state box
' and enables the link when the record has a detail URL. The buttons and links open register web
' pages, either by searching for the subject or by the record's own URL.
Imports Syvafen.Fenix.IRE.Business
Imports WSIsir = Syvafen.Fenix.IRE.Business.WsIsir2
Imports SC_FX = Syvafen.Fenix.SpolecneKlient.SpolecneKlient_FX

Public Class FrmStavSubjektuISIR

  ''' <summary>
  ''' Only one of _ekSub and _dluznik is set, by whichever constructor ran; the web search button
  ''' checks _ekSub first.
  ''' </summary>
  Private _ekSub As EksubFx = Nothing
  Private _dluznik As Dluznik = Nothing

  ''' <summary>
  ''' Records from the last register check, kept so EnableLink and linkUrl_LinkClicked can fall back
  ''' to the first element when the grid holds a single row.
  ''' </summary>
  Private _lastIsirData As WSIsir.isirWsCuzkData()

#Region "Konstruktory"

  Public Sub New(ByVal ekSub As EksubFx)
    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    StartPosition = FormStartPosition.CenterParent
    ' The wait cursor covers the register check below; it is reset at the end of the constructor
    ' and again on Activated.
    Me.Cursor = Cursors.WaitCursor

    _ekSub = ekSub
    If Not _ekSub Is Nothing Then
      Me.Text = "Ekonomický subjekt - " & ekSub.Nazev

      ' The check must run before LastIsirData is read, because the grid binds to whatever array
      ' that property holds afterwards.
      _ekSub.OveritVIsir()
      _lastIsirData = _ekSub.LastIsirData

      With dgvData
        .DataSource = _lastIsirData
        ' Automatic columns are off and existing ones are cleared, so only the columns added below
        ' appear, each bound by property name to a record field.
        .AutoGenerateColumns = False
        .RowHeadersVisible = False
        .Columns.Clear()
        UiTools.PridejSloupec(dgvData, "IČO", "ic", 30, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Stav", "druhStavKonkursu", 100, DataGridViewContentAlignment.MiddleCenter, Nothing, True)

        UiTools.PridejSloupec(dgvData, "Osoba", "nazevOsoby", 100, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Jméno", "jmeno", 100, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Tit.před", "titulPred", 100, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Tit.za", "titulZa", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Datum nar.", "datumNarozeni", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Rodné č.", "rc", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Město", "mesto", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Ulice", "ulice", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Č.p.", "cisloPopisne", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Okres", "okres", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Název", "nazevOrganizace", 80, DataGridViewContentAlignment.MiddleLeft, Nothing, True)

        UiTools.PridejSloupecUrl(dgvData, "Detail řízení v ISIR", "urlDetailRizeni", 150, DataGridViewContentAlignment.MiddleLeft, Nothing, True)

        .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        If .Rows.Count > 0 Then .CurrentCell = .Rows(0).Cells(0)
      End With

    End If


    ' With no records, the button, label and tab keep their designer state; with any record, the
    ' count is shown in red.
    If dgvData.Rows.Count > 0 Then
      btnDetailWww.Enabled = True
      With lblInfoNalezeno
        .Text = "Pro hledaný subjekt nalezeno " & dgvData.Rows.Count.ToString & " záznam(ů) v Insolvenčním rejstříku"
        .ForeColor = Color.Red
      End With
      ' Called directly so the detail panel shows the first row at once, instead of waiting for
      ' the grid to raise the event.
      dgvData_SelectionChanged(Nothing, Nothing)
      ' With exactly one record the detail tab is opened, since there is nothing to choose in the
      ' list.
      If dgvData.Rows.Count = 1 Then
        tbcStavIsir.SelectedTab = tpgDetailSubjektu
      End If
    End If

    Me.Cursor = Cursors.Default
  End Sub

  ''' <summary>
  ''' Same setup as the economic-subject constructor, but for a debtor; the web search later uses
  ''' the debtor's own Ico and RodneCislo.
  ''' </summary>
  Public Sub New(ByVal vDluznik As Dluznik)
    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    StartPosition = FormStartPosition.CenterParent
    Me.Cursor = Cursors.WaitCursor

    _dluznik = vDluznik
    If Not _dluznik Is Nothing Then
      Me.Text = "Plátce pohledávek - " & _dluznik.Nazev

      _dluznik.OveritVIsir()
      _lastIsirData = _dluznik.LastIsirData

      With dgvData
        .DataSource = _lastIsirData
        .AutoGenerateColumns = False
        .RowHeadersVisible = False
        .Columns.Clear()
        UiTools.PridejSloupec(dgvData, "IČO", "ic", 30, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Stav", "druhStavKonkursu", 100, DataGridViewContentAlignment.MiddleCenter, Nothing, True)

        UiTools.PridejSloupec(dgvData, "Osoba", "nazevOsoby", 100, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Jméno", "jmeno", 100, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Tit.před", "titulPred", 100, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Tit.za", "titulZa", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Datum nar.", "datumNarozeni", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Rodné č.", "rc", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Město", "mesto", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Ulice", "ulice", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Č.p.", "cisloPopisne", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Okres", "okres", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
        UiTools.PridejSloupec(dgvData, "Název", "nazevOrganizace", 80, DataGridViewContentAlignment.MiddleLeft, Nothing, True)

        UiTools.PridejSloupecUrl(dgvData, "Detail řízení v ISIR", "urlDetailRizeni", 150, DataGridViewContentAlignment.MiddleLeft, Nothing, True)

        .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        If .Rows.Count > 0 Then .CurrentCell = .Rows(0).Cells(0)
      End With

    End If


    If dgvData.Rows.Count > 0 Then
      btnDetailWww.Enabled = True
      With lblInfoNalezeno
        .Text = "Pro hledaný subjekt nalezeno " & dgvData.Rows.Count.ToString & " záznam(ů) v Insolvenčním rejstříku"
        .ForeColor = Color.Red
      End With
      dgvData_SelectionChanged(Nothing, Nothing)
      If dgvData.Rows.Count = 1 Then
        tbcStavIsir.SelectedTab = tpgDetailSubjektu
      End If
    End If

    Me.Cursor = Cursors.Default
  End Sub

#End Region

  Private Sub btnZavrit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZavrit.Click
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
  End Sub

#Region "Data grid/Detail"

  ''' <summary>
  ''' Opens the register page when the double-clicked cell yields one; otherwise it falls back to
  ''' the detail tab for the current row.
  ''' </summary>
  Private Sub dgvData_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvData.DoubleClick
    If Not UiTools.OpenWebIsirFromCurrentCell(dgvData) Then
      tbcStavIsir.SelectedTab = tpgDetailSubjektu
    End If
  End Sub

  Private Sub dgvData_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvData.SelectionChanged
    If dgvData.CurrentRow Is Nothing Then Exit Sub

    Dim row As WSIsir.isirWsCuzkData = CType(dgvData.CurrentRow.DataBoundItem, WSIsir.isirWsCuzkData)

    txtTitulPred.Text = row.titulPred
    txtNazev.Text = row.nazevOsoby
    txtJmeno.Text = row.jmeno
    txtTitulZa.Text = row.titulZa

    txtIco.Text = row.ic
    txtRc.Text = row.rc
    ' The date is formatted only when its Specified flag marks it as present; otherwise the box
    ' stays empty instead of showing a default date value.
    txtDatNarozeni.Text = IIf(row.datumNarozeniSpecified, row.datumNarozeni.Date.ToString("dd.MM.yyyy"), "").ToString

    txtUlice.Text = row.ulice & " " & row.cisloPopisne
    txtObec.Text = row.mesto
    txtPsc.Text = row.psc
    txtOkres.Text = row.okres
    txtStat.Text = row.zeme

    txtVec.Text = row.bcVec.ToString
    txtDruhVec.Text = row.druhVec
    txtCisloSenatu.Text = row.cisloSenatu.ToString
    txtRocnik.Text = row.rocnik.ToString

    txtNazevOrganizace.Text = row.nazevOrganizace
    txtDruhAdresy.Text = row.druhAdresy

    txtStavKonkursu.Text = row.druhStavKonkursu
    ' The Tag holds the numeric state id looked up from the state text; ObarviStav and the state
    ' detail dialog both read it, so it must be set before ObarviStav runs.
    txtStavKonkursu.Tag = StavKonkursuList.DejIdStavuDleStavu(row.druhStavKonkursu)

    ObarviStav()
  End Sub

  Private Sub btnDetailWww_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDetailWww.Click
    Dim ico As String = ""
    Dim rodneCislo As String = ""

    If _ekSub IsNot Nothing Then
      ' An identifier longer than eight characters is sent as a birth number, otherwise as IČO;
      ' for example "12345678" goes as ico and "1234567890" as rodneCislo.
      If _ekSub.Ico.Length > 8 Then
        rodneCislo = _ekSub.Ico
      Else
        ico = _ekSub.Ico
      End If

      UiTools.SearchWebIsirSubjektu(ico, rodneCislo, _ekSub.Nazev)
      Exit Sub
    End If


    If _dluznik IsNot Nothing Then
      UiTools.SearchWebIsirSubjektu(_dluznik.Ico, _dluznik.RodneCislo, _dluznik.Nazev)
      Exit Sub
    End If

    ' Reached only when neither constructor received a subject.
    MsgBox("Není zadán platný subjekt pro zobrazení detailu", MsgBoxStyle.Exclamation, "Pozor")
  End Sub

#End Region

#Region "Nakreslení okolí"

  ''' <summary>
  ''' Puts the cursor back to default whenever the form is activated, in case the constructor's wait
  ''' cursor is still showing.
  ''' </summary>
  Private Sub frmStavSubjektuISIR_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    Me.Cursor = Cursors.Default
  End Sub

  Private Sub frmStavSubjektuISIR_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
    ' Help shows the topic named after this form's Name.
    Helper.ZobrazTema(Me, Me.Name)
  End Sub

#End Region

  Private Sub txtStavKonkursu_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStavKonkursu.DoubleClick
    ' CInt reads the state id stored in Tag by dgvData_SelectionChanged.
    Dim frmStavKonkursuDetail As New FrmStavKonkursuDetail(CInt(txtStavKonkursu.Tag))
    frmStavKonkursuDetail.ShowDialog()
    ' Keeps this dialog open by setting its result back to None after the child dialog closes.
    Me.DialogResult = Windows.Forms.DialogResult.None
  End Sub

  ''' <summary>
  ''' Colours the state box by the state id in Tag, so the caller must set Tag first, and then
  ''' refreshes the link state.
  ''' </summary>
  Private Sub ObarviStav()

    'Výchozí "bílá" závisí definici dialogu datagridView --> Obecné --> Výchozí styl buněk --> Výchozí barva pozadí...
    txtStavKonkursu.BackColor = StavKonkursu.DejBarvuPozadiStavu(CInt(txtStavKonkursu.Tag))
    txtStavKonkursu.ForeColor = Color.Blue

    EnableLink()
  End Sub


  ''' <summary>
  ''' Enables linkUrl only for a record with a non-empty detail URL. The current row wins; with a
  ''' single row and no current row, the first array element is used, and with no rows the link
  ''' stays disabled.
  ''' </summary>
  Private Sub EnableLink()
    Dim data As WSIsir.isirWsCuzkData = Nothing

    If dgvData.Rows.Count = 1 Then
      data = _lastIsirData(0)
    End If

    If dgvData.CurrentRow IsNot Nothing Then
      data = CType(dgvData.CurrentRow.DataBoundItem, WSIsir.isirWsCuzkData)
    End If

    linkUrl.Enabled = data IsNot Nothing AndAlso Not String.IsNullOrEmpty(data.urlDetailRizeni)
  End Sub

  ''' <summary>
  ''' Chooses the record the same way as EnableLink, so the link opens exactly the URL that enabled
  ''' it; nothing happens when the URL is empty.
  ''' </summary>
  Private Sub linkUrl_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkUrl.LinkClicked
    Dim data As WSIsir.isirWsCuzkData = Nothing

    If dgvData.Rows.Count = 1 Then
      data = _lastIsirData(0)
    End If

    If dgvData.CurrentRow IsNot Nothing Then
      data = CType(dgvData.CurrentRow.DataBoundItem, WSIsir.isirWsCuzkData)
    End If

    If data IsNot Nothing AndAlso Not String.IsNullOrEmpty(data.urlDetailRizeni) Then
      UiTools.OpenWebIsirSubjektu(data.urlDetailRizeni)
    End If
  End Sub

  Private Sub FrmStavSubjektuISIR_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    ' Also runs on load, so the link state is set even when no row was selected and
    ' SelectionChanged never filled the details.
    EnableLink()
  End Sub
End Class
