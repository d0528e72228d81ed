' Exports and prints a subscriber's watched subjects. VystupDoCSV asks IoTools for an output file
' name. It appends a description line, a column header line and one tab-separated line per
' subject, then returns that name. Tisk binds the list to an embedded RDLC report in a frmReport
' viewer and shows it modally.
Imports System
Imports Syvafen.Fenix.IRE.Business
Imports Microsoft.Reporting.WinForms
Public Class SledovaneSubjektyTools

    Public Shared Function VystupDoCSV(ByVal predplatitel As PredplatitelNotifikaci, ByVal data As SledovanySubjektList) As String
        ' Despite the CSV name, fields are separated by tabs.
        Dim oddelovac As String = vbTab
        Dim nazev As String = String.Empty

        nazev = IoTools.DejNazevSouboruProVystupDoExcelu("_Sledovane_subjekty_predplatitele", predplatitel.Nazev)

        'Zápis hlavičky s popisem
        Dim radek_info As String = "Sledované subjekty předplatitele" & oddelovac & predplatitel.Ico & oddelovac & predplatitel.Nazev
        'Zápis hlavičky s popisem sloupců
        Dim radek_nadpisy As String = "IČO" & oddelovac & _
                                      "RČ" & oddelovac & _
                                      "Název" & oddelovac & _
                                      "Sledován od" & oddelovac & _
                                      "Stav ISIR" & oddelovac & _
                                      "Stav od" & oddelovac & _
                                      "Ověřeno"
        ' Lines are appended in order: the subscriber description, then the column titles, then
        ' the data rows.
        IoTools.ZapisRadekSouboru(radek_info, nazev)
        IoTools.ZapisRadekSouboru(radek_nadpisy, nazev)

        'Zápis dat zápisů
        For Each polozka As SledovanySubjekt In data
            ' The fields follow the header order. ICO and RC are each prefixed with a space, so
            ' those cells never start with a bare digit.
            Dim radek As String = " " & polozka.IcoSubjektu & oddelovac & _
                                 " " & polozka.RcSubjektu & oddelovac & _
                                 polozka.NazevSubjektu & oddelovac & _
                                 polozka.SledovanOd & oddelovac & _
                                 polozka.StavKonkursu.Stav & oddelovac & _
                                 polozka.StavOd & oddelovac & _
                                 polozka.DatumOvereni
            IoTools.ZapisRadekSouboru(radek, nazev)
        Next

        ' The file name is returned so the caller can locate the written output.
        Return nazev
    End Function

    Public Shared Sub Tisk(ByVal data As SledovanySubjektList)
        Dim frm As New frmReport

        Dim myLocalReport As LocalReport = frm.rptViewer.LocalReport
        ' Clearing first keeps data sources from an earlier use of the viewer out of this report.
        myLocalReport.DataSources.Clear()
        myLocalReport.Refresh()

        ' Předání definice reportu
        myLocalReport.ReportEmbeddedResource = "Syvafen.Fenix.IRE.UI.rptSledovaneSubjekty.rdlc"

        ' Předání naplněné datové množiny
        Dim rds As New Microsoft.Reporting.WinForms.ReportDataSource("dstSledovaneSubjekty", data)
        myLocalReport.DataSources.Add(rds)
        myLocalReport.Refresh()

        ' Obnova reportu
        frm.rptViewer.RefreshReport()

        ' ShowDialog blocks until the user closes the viewer, and only then is the form disposed.
        frm.ShowDialog()
        frm.Dispose()
    End Sub

End Class
