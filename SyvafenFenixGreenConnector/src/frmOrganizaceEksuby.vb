''' <summary>
''' Přehled: ekonomické subjekty Fenix vedle organizací Helios Green (propojené číslem organizace).
''' </summary>
Public Class frmOrganizaceEksuby
    Inherits Form

    Public dgvEksuby As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
    Public dgvOrganizace As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}

    Public Sub New(ByVal conStrFx As String, ByVal connector As Connector)
        Text = "Ekonomické subjekty Fenix a organizace Helios Green"
        StartPosition = FormStartPosition.CenterParent
        Size = New Size(1000, 500)
        Dim split As New SplitContainer With {.Dock = DockStyle.Fill, .SplitterDistance = 500}
        split.Panel1.Controls.Add(dgvEksuby)
        split.Panel2.Controls.Add(dgvOrganizace)
        Controls.Add(split)
        ' cislo_org_heg is the column that ties a Fenix subject to a Green organisation number,
        ' which is shown next to the Cislo column on the right.
        dgvEksuby.DataSource = connector.Tabulka("SELECT id_eksub, ico, nazev, obec, cislo_org_heg FROM eksub ORDER BY nazev")
        Dim org As New DataTable
        For Each s As String In {"Cislo", "ICO", "Nazev", "Obec"}
            org.Columns.Add(s)
        Next
        ' Volej with no record and no filter issues a GET for the whole Organizace agenda, and
        ' each Zaznam element becomes one row. Any HTTP or XML error escapes the constructor, so
        ' the form is never created.
        For Each z As XElement In connector.HegConnection.Volej("Organizace").Elements("Zaznam")
            org.Rows.Add(Connector.Cislo(z), Connector.Pole(z, "ICO"), Connector.Pole(z, "Nazev"), Connector.Pole(z, "Obec"))
        Next
        dgvOrganizace.DataSource = org
    End Sub
End Class
