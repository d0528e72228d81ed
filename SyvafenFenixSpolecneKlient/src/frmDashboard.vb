''' <summary>
''' Aktivní pozadí MDI okna: výchozí pozadí nebo "živé" pozadí s gridem, který plní aplikace.
''' Druh a barvy se ukládají v registru aplikace (sekce DASHBOARD).
''' </summary>
Public Class frmDashboard
    Inherits Form

    ''' <summary>
    ''' Saved as an integer string under the registry value "Type" and parsed back by the
    ''' constructor.
    ''' </summary>
    Public Enum ETypObsahu
        DefaultX = 0
        LiveBackground = 1
    End Enum

    ''' <summary>
    ''' Raised at the end of btnSettings_Click. The form refreshes only its own BackColor;
    ''' ucLiveBackground changes its colors when SetColors is called.
    ''' </summary>
    Public Event BarevneSchemaZmeneno()

    Private ReadOnly _Vlastnik As Form
    Private _TypObsahu As ETypObsahu
    ''' <summary>
    ''' The registry section name comes from the program name, with the same entry-assembly fallback
    ''' as elsewhere.
    ''' </summary>
    Private ReadOnly _App As String = If(Reflection.Assembly.GetEntryAssembly(), Reflection.Assembly.GetExecutingAssembly()).GetName().Name
    ''' <summary>
    ''' The constructor sets the control's Dashboard back-reference, which SetColors needs.
    ''' </summary>
    Public ReadOnly LiveBackground As New ucLiveBackground

    Public Sub New(ByVal typObsahu As String, ByVal vlastnik As Form)
        _Vlastnik = vlastnik
        Name = "frmDashboard"
        Text = ""
        FormBorderStyle = FormBorderStyle.None
        ControlBox = False
        ShowInTaskbar = False
        ' "1" gives LiveBackground. Text that is not numeric becomes 0 (DefaultX). LiveBackground
        ' stays visible until SetDashboardType changes it.
        _TypObsahu = CType(CInt(Val(typObsahu)), ETypObsahu)
        LiveBackground.Dock = DockStyle.Fill
        LiveBackground.Dashboard = Me
        Controls.Add(LiveBackground)
    End Sub

    Public ReadOnly Property TypObsahu As ETypObsahu
        Get
            Return _TypObsahu
        End Get
    End Property

    ''' <summary>
    ''' Read from the registry on every get, not cached. The value is stored as ARGB integer text,
    ''' with SteelBlue as the value passed when none exists.
    ''' </summary>
    Public Property BarvaPozadi As Color
        Get
            Return Color.FromArgb(CInt(Val(Registr.CtiReg(_App, "BarvaPozadi", Color.SteelBlue.ToArgb().ToString(), "DASHBOARD"))))
        End Get
        Set(value As Color)
            Registr.PisReg(_App, "BarvaPozadi", value.ToArgb().ToString(), Microsoft.Win32.RegistryValueKind.String, "DASHBOARD")
        End Set
    End Property

    Public Property BarvaFontu As Color
        Get
            ' White's ToArgb() is -1, stored as "-1". Val gives -1 and FromArgb(-1) returns white
            ' again.
            Return Color.FromArgb(CInt(Val(Registr.CtiReg(_App, "BarvaFontu", Color.White.ToArgb().ToString(), "DASHBOARD"))))
        End Get
        Set(value As Color)
            Registr.PisReg(_App, "BarvaFontu", value.ToArgb().ToString(), Microsoft.Win32.RegistryValueKind.String, "DASHBOARD")
        End Set
    End Property

    ''' <summary>
    ''' Nastaví a uloží druh obsahu; živé pozadí je vidět jen u LiveBackground.
    ''' </summary>
    Public Sub SetDashboardType(ByVal typ As ETypObsahu)
        _TypObsahu = typ
        ' Saved before the visibility change, so the next start, via the constructor argument, can
        ' pick up the same type.
        Registr.PisReg(_App, "Type", CInt(typ).ToString(), Microsoft.Win32.RegistryValueKind.String, "DASHBOARD")
        LiveBackground.Visible = (typ = ETypObsahu.LiveBackground)
        ' Re-reads the color from the registry, so a color saved just before is applied.
        BackColor = BarvaPozadi
    End Sub

    ''' <summary>
    ''' Nastavení pozadí: druh obsahu, barva pozadí a písma; pak ohlásí změnu schématu.
    ''' </summary>
    Public Sub btnSettings_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The type question is asked first, then the two color dialogs. Cancelling a color dialog
        ' keeps the stored color, but the type is saved either way.
        Dim zivePozadi As Boolean = (MsgBox("Zobrazovat na pozadí živý přehled?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Aktivní pozadí") = MsgBoxResult.Yes)
        Using dlg As New ColorDialog With {.Color = BarvaPozadi}
            If dlg.ShowDialog() = DialogResult.OK Then BarvaPozadi = dlg.Color
        End Using
        Using dlg As New ColorDialog With {.Color = BarvaFontu}
            If dlg.ShowDialog() = DialogResult.OK Then BarvaFontu = dlg.Color
        End Using
        SetDashboardType(If(zivePozadi, ETypObsahu.LiveBackground, ETypObsahu.DefaultX))
        ' Raised even if nothing changed.
        RaiseEvent BarevneSchemaZmeneno()
    End Sub
End Class

''' <summary>
''' Živé pozadí: nadpis a grid vlevo (spcVnitrniLevy), barvy podle dashboardu.
''' </summary>
Public Class ucLiveBackground
    Inherits UserControl

    ''' <summary>
    ''' Must be set before SetColors runs; frmDashboard's constructor assigns it.
    ''' </summary>
    Friend Dashboard As frmDashboard
    Public spcVnitrniLevy As New SplitContainer With {.Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal}
    Public lblFenix As New Label With {.Dock = DockStyle.Top, .Height = 24}
    Public dgvFenix As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .BorderStyle = BorderStyle.None}

    Public Sub New()
        ' Docking is laid out in reverse order of the Controls collection. Adding the Fill grid
        ' before the Top label lets the label take the top strip while the grid fills the rest.
        spcVnitrniLevy.Panel1.Controls.Add(dgvFenix)
        spcVnitrniLevy.Panel1.Controls.Add(lblFenix)
        Controls.Add(spcVnitrniLevy)
    End Sub

    ''' <summary>
    ''' Each color property reads the registry again, so six reads per call.
    ''' </summary>
    Public Sub SetColors()
        BackColor = Dashboard.BarvaPozadi
        ForeColor = Dashboard.BarvaFontu
        lblFenix.ForeColor = Dashboard.BarvaFontu
        dgvFenix.BackgroundColor = Dashboard.BarvaPozadi
        dgvFenix.DefaultCellStyle.BackColor = Dashboard.BarvaPozadi
        dgvFenix.DefaultCellStyle.ForeColor = Dashboard.BarvaFontu
    End Sub
End Class
