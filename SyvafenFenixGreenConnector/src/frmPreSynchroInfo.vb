''' <summary>
''' Počty záznamů, které čekají na synchronizaci (Fenix i Helios Green).
''' </summary>
Public Class frmPreSynchroInfo
    Inherits Form

    Public dgvPocty As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
        .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}

    Public Sub New(ByVal conStrFx As String, ByVal connector As Connector)
        Text = "Počty záznamů k synchronizaci"
        StartPosition = FormStartPosition.CenterParent
        Size = New Size(600, 260)
        Controls.Add(dgvPocty)
        Dim t As New DataTable
        t.Columns.Add("Položka")
        t.Columns.Add("Počet", GetType(Integer))
        ' Each count is one COUNT(*) through connector.Skalar; a NULL in the link column marks a
        ' record not yet transferred to Green.
        t.Rows.Add("Ekonomické subjekty nepřenesené do Green", connector.Skalar("SELECT COUNT(*) FROM eksub WHERE cislo_org_heg IS NULL"))
        t.Rows.Add("Typy pohledávek bez knihy předpisů", connector.Skalar("SELECT COUNT(*) FROM oc_typ_pohl WHERE cislo_knihy_heg IS NULL"))
        t.Rows.Add("Pohledávky nepřenesené do předpisů", connector.Skalar("SELECT COUNT(*) FROM oc_platba WHERE cislo_predpisu_heg IS NULL"))
        Dim prenesene As Integer = CInt(connector.Skalar("SELECT COUNT(*) FROM eksub WHERE cislo_org_heg IS NOT NULL"))
        ' The Green count is every Zaznam in the Organizace agenda minus the Fenix subjects that
        ' already carry an organisation number. For example, 120 organisations and 100 linked
        ' subjects give 20.
        t.Rows.Add("Organizace Green bez ekonomického subjektu", connector.HegConnection.Volej("Organizace").Elements("Zaznam").Count() - prenesene)
        dgvPocty.DataSource = t
    End Sub
End Class
