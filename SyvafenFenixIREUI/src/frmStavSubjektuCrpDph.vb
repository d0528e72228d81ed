' Shows the VAT-payer reliability data for one subject in a dialog. The constructor queries
' CRPDPHConnector with the subject's Dic, copies the PlatceDphInfo fields into text boxes and
' binds its ZverejneneUcty to the grid. It then calls nastavHlavickuPrehledu, which must run after
' that binding. If the query returns Nothing, every field stays empty.
Imports Syvafen.Fenix.IRE.Business

''' <summary>
''' Pro zadaný Subjekt vypíše Spolehlivost plátce DPH
''' </summary>
Public Class frmStavSubjektuCrpDph

#Region "Konstruktory & členské proměnné"
    Public Sub New(ekSub As EksubFx)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.StartPosition = FormStartPosition.CenterParent

        Dim plInfo As New Business.PlatceDphInfo

        ' The form is filled only when the call returns something non-Nothing and plInfo still
        ' exists afterwards.
        If Not CRPDPHConnector.OverPlatceDph(ekSub.Dic, plInfo) Is Nothing AndAlso Not plInfo Is Nothing Then
            With plInfo
                Me.txtDic.Text = .Dic
                ' IIf evaluates both branches and returns Object, hence the trailing ToString. An
                ' unspecified date gives an empty box.
                Me.txtDatumZver.Text = IIf(.DatumZverejneniNespolehlivostiSpecifikovano, .DatumZverejneniNespolehlivosti.ToString, "").ToString
                Me.txtNespolehlivyPlatce.Text = .NespolehlivyPlatceText
                Me.txtCisloFU.Text = .CisloFinanacnihoUradu
                Me.txtStav.Text = .NespolehlivyPlatceStav.ToString
                Me.txtNazev.Text = ekSub.Nazev
                Me.dgvUctyPlatce.DataSource = .ZverejneneUcty
                nastavHlavickuPrehledu()
            End With
        End If
    End Sub

    Private Sub nastavHlavickuPrehledu()

        With dgvUctyPlatce
            If Not .DataSource Is Nothing Then
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells

                ' Headers are applied only when at least five columns exist, and columns 0 to 4
                ' are assumed in this order.
                If .Columns.Count > 4 Then
                    .Columns(0).HeaderText = "Číslo účtu"
                    .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                    .Columns(1).HeaderText = "Kód banky"
                    .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .Columns(2).HeaderText = "Zveřejněno"
                    .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .Columns(3).HeaderText = "Ukončeno"
                    .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .Columns(4).HeaderText = "Typ účtu"
                    .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                End If
            End If
        End With
    End Sub
#End Region

#Region "Ovládací prvky"
    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        ' On a modal dialog, setting DialogResult closes the form and returns Cancel to the
        ' caller.
        Me.DialogResult = DialogResult.Cancel
    End Sub
#End Region

#Region "Události formuláře"
    Private Sub frmStavSubjektuCrpDph_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Cursor = Cursors.Default
    End Sub
    Private Sub frmStavSubjektuCrpDph_HelpRequested(sender As Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        ' The form's Name is the help topic key, so renaming the form changes the requested topic.
        Helper.ZobrazTema(Me, Me.Name)
    End Sub
#End Region
End Class
