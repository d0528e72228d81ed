' Shows insolvency register search results in the form's embedded browser control. Each
' constructor picks a mode. Given subject identifiers, it fills the text boxes. Given a ready
' address, it switches to fixed-address mode. On load and on each search click, OpenWebUrl
' navigates either to that fixed address or to one built from the URL template and the current
' text box values.
Imports System.Windows.Forms
Imports Syvafen.Fenix.IRE.Business

Public Class FrmWebSearcher
    'Hledací adresa webu Insolvenčního rejstříku
    Const URL_BASE As String = "https://isir.justice.cz/isir/ueu/vysledek_lustrace.do?nazev_osoby=TEMP_NAZEV_OSOBY&vyhledat_pouze_podle_zacatku=on&jmeno_osoby=TEMP_JMENO_OSOBY&ic=TEMP_ICO&datum_narozeni=&rc=TEMP_RC&mesto=&cislo_senatu=&bc_vec=TEMP_BC_VEC&rocnik=TEMP_ROCNIK&id_osoby_puvodce=&druh_stav_konkursu=&datum_stav_od=&datum_stav_do=&aktualnost=AKTUALNI_I_UKONCENA&druh_kod_udalost=&datum_akce_od=&datum_akce_do=&nazev_osoby_f=&nazev_osoby_spravce=&rowsAtOnce=50&spis_znacky_datum=&spis_znacky_obdobi=14DNI"
    ''' <summary>
    ''' Each mask must match its token in URL_BASE exactly, because Replace substitutes every
    ''' occurrence and silently does nothing when the token is absent.
    ''' </summary>
    Const MASK_NAZEV_OSOBY As String = "TEMP_NAZEV_OSOBY"
    Const MASK_JMENO_OSOBY As String = "TEMP_JMENO_OSOBY"
    Const MASK_ICO As String = "TEMP_ICO"
    Const MASK_RC As String = "TEMP_RC"
    Const MASK_BC_VEC As String = "TEMP_BC_VEC"
    Const MASK_ROCNIK As String = "TEMP_ROCNIK"
    Private Property WebUrl() As String = Nothing                       'Vlastní adresa webu Justice k otevření v prohlížeči
    ''' <summary>
    ''' Being ReadOnly, this can be switched on only through its backing field _UseWebUrl, which the
    ''' URL constructor does.
    ''' </summary>
    Private ReadOnly Property UseWebUrl() As Boolean = False            'Využije se pouze adresa webu (WebUrl)

    'Konstruktory:
    Public Sub New(ByVal icoSubjektu As String, ByVal rcSubjektu As String, ByVal nazevSubjektu As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        txtIco.Text = icoSubjektu
        txtRc.Text = rcSubjektu
        txtNazev.Text = nazevSubjektu
    End Sub

    ''' <summary>
    ''' In this mode the text boxes are cleared, but OpenWebUrl ignores them, so the search button
    ''' just reloads the same address.
    ''' </summary>
    Public Sub New(ByVal url As String)
        WebUrl = url
        _UseWebUrl = True

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        txtIco.Text = ""
        txtRc.Text = ""
        txtNazev.Text = ""
    End Sub

    'Funkce:
    Private Function GetUrlForSearch() As String
        ' Each value is escaped so characters such as a space (%20) or "&" (%26) cannot break the
        ' query. The name goes in only when its checkbox is ticked. The case number and year are
        ' always blank. IIf returns Object, hence the ToString.
        Return URL_BASE.Replace(MASK_ICO, System.Uri.EscapeDataString(txtIco.Text)) _
                        .Replace(MASK_NAZEV_OSOBY, System.Uri.EscapeDataString(IIf(chkHledatDleNazvu.Checked, txtNazev.Text, "").ToString)) _
                        .Replace(MASK_JMENO_OSOBY, System.Uri.EscapeDataString(txtJmeno.Text)) _
                        .Replace(MASK_RC, System.Uri.EscapeDataString(txtRc.Text)) _
                        .Replace(MASK_BC_VEC, "") _
                        .Replace(MASK_ROCNIK, "")
    End Function

    Private Sub OpenWebUrl()
        If UseWebUrl Then
            ' The Uri constructor throws if WebUrl is not a valid absolute address.
            webNahledIsir.Url = New System.Uri(WebUrl)
        Else
            webNahledIsir.Url = New System.Uri(GetUrlForSearch)
        End If
    End Sub

    'Akce:
    Private Sub frmWebSearcher_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        ' The help topic is chosen by the form's Name.
        Helper.ZobrazTema(Me, Me.Name)
    End Sub

    Private Sub frmWebSearcher_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OpenWebUrl()
    End Sub

    Private Sub btnZavrit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        OpenWebUrl()
    End Sub

    Private Sub txt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtIco.KeyPress, txtRc.KeyPress, txtNazev.KeyPress, txtJmeno.KeyPress
        Select Case e.KeyChar
            ' Enter arrives as character 13, and sending Tab moves focus to the next field.
            Case Chr(Keys.Enter)
                SendKeys.Send("{TAB}")
        End Select
    End Sub

End Class
