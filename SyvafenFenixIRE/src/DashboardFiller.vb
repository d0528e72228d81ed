' Fills a dashboard's live-background view with a grid of watched subjects and refills it when the
' dashboard's colour scheme changes. The last dashboard passed in is kept in a WithEvents field,
' which ties its BarevneSchemaZmeneno event to ZmenitBarvy. ZmenitBarvy then calls the fill again.
' Other content types get only the SetDashboardType call.
Imports System.Drawing

Imports Syvafen.Fenix.SpolecneKlient
Imports Syvafen.Fenix.IRE.Business


Public Class DashboardFiller


    ''' <summary>
    ''' Reassigning this field moves the event subscription to the new dashboard, so only the most
    ''' recent one is refilled on a scheme change.
    ''' </summary>
    Private Shared WithEvents _fdash As Fenix.SpolecneKlient.frmDashboard
    Public Shared Sub NaplnObsahDashboardu(fDash As frmDashboard)
        _fdash = fDash

        fDash.SetDashboardType(fDash.TypObsahu)

        If fDash.TypObsahu = frmDashboard.ETypObsahu.LiveBackground Then
            With fDash.LiveBackground
                .SetColors()

                .lblFenix.Text = "Seznam sledovaných subjektů se záznamem v ISIR: "
                ' Repaints now so the new label shows before the list is fetched and bound.
                fDash.Refresh()
                naplnSledovaneSubjekty(.dgvFenix, fDash)

                ' With the splitter at the full height and Panel2 hidden, Panel1 takes the whole
                ' inner split.
                .spcVnitrniLevy.SplitterDistance = .Height
                .spcVnitrniLevy.Panel2.Hide()
            End With
        End If

    End Sub

    Private Shared Sub ZmenitBarvy() Handles _fdash.BarevneSchemaZmeneno
        If _fdash.TypObsahu = frmDashboard.ETypObsahu.LiveBackground Then
            NaplnObsahDashboardu(_fdash)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid on each call. Columns are cleared first so a refill after a colour change
    ''' does not duplicate them. AutoGenerateColumns is off, so only the six columns added below
    ''' appear. Header colours come from the dashboard and follow its current scheme.
    ''' </summary>
    Private Shared Sub naplnSledovaneSubjekty(ByVal dgv As DataGridView, fDash As frmDashboard)
        With dgv
            .ColumnHeadersVisible = True
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
            .ColumnHeadersDefaultCellStyle.BackColor = fDash.BarvaPozadi
            .ColumnHeadersDefaultCellStyle.Font = dgv.DefaultCellStyle.Font
            .ColumnHeadersDefaultCellStyle.ForeColor = fDash.BarvaFontu
            .AutoGenerateColumns = False

            .Columns.Clear()

            .DataSource = SledovanySubjektList.DejSeznamSledovanychSubjektu(StavKonkursu.EStavIsirFiltr._Všichni_, True, False)

            UiTools.PridejSloupec(dgv, "IČO", "IcoSubjektu", 60, DataGridViewContentAlignment.MiddleCenter, True)
            UiTools.PridejSloupec(dgv, "RČ", "RcSubjektu", 60, DataGridViewContentAlignment.MiddleCenter, True)
            UiTools.PridejSloupec(dgv, "Název/Příjmení", "NazevSubjektu", 60, DataGridViewContentAlignment.MiddleLeft, True)
            UiTools.PridejSloupec(dgv, "Jméno", "Jmeno", 60, DataGridViewContentAlignment.MiddleLeft, True)
            UiTools.PridejSloupec(dgv, "Stav", "StavKonkursuString", 60, DataGridViewContentAlignment.MiddleCenter, True)
            UiTools.PridejSloupec(dgv, "Stav od", "StavOd", 60, DataGridViewContentAlignment.MiddleCenter, True)

            .RowHeadersVisible = False
            ' The column is looked up by its header text, which works only if PridejSloupec names
            ' columns that way. This column fills the remaining width, while the others are sized
            ' to their cells instead of the width 60 given above.
            .Columns("Název/Příjmení").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .CellBorderStyle = DataGridViewCellBorderStyle.Sunken
            .AllowUserToResizeColumns = True

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AutoResizeColumns()

            ' Clears any selection left by binding, so no row appears highlighted at first.
            For Each row As DataGridViewRow In .Rows
                row.Selected = False
            Next

        End With

    End Sub

End Class
