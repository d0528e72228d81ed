' Declares the fields of a partial main form class that inherits mdiPredek and carries the
' DesignerGenerated attribute, which ties it to the Windows Forms designer. Its toolbar buttons,
' menu items and separators are declared WithEvents, so their events can be bound with Handles
' clauses. It also holds two timers, a named-pipe server and client, and references to connection,
' owner, logged-in person and application objects.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class mdiMain
    Inherits Syvafen.Fenix.SpolecneKlient.mdiPredek

    ''' <summary>
    ''' Designer-style container for components; it stays Nothing until something assigns it, so any
    ''' code that disposes it must check first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents means assigning a new instance to any of these fields moves Handles-bound
    ''' handlers to that instance and detaches them from the old one.
    ''' </summary>
    Friend WithEvents tsbInfoOApl As ToolStripButton
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents tsbShowAktivniPozadi As ToolStripButton
    Friend WithEvents mnuShowAktivniPozadi As ToolStripMenuItem
    Friend WithEvents mnuSetAktivniPozadi As ToolStripMenuItem
    Friend WithEvents tmrTimerDashboard As Timer
    Friend WithEvents meiPredplatiteleProLogin As ToolStripMenuItem
    Friend WithEvents tsbPredplatiteleProLogin As ToolStripButton
    Friend WithEvents mnuFenixInfo As ToolStripMenuItem
    Friend WithEvents GDPRMenu As ToolStripMenuItem
    Friend WithEvents mnuAgendovyList As ToolStripMenuItem
    Friend WithEvents mnuTiskAgendovehoListu As ToolStripMenuItem
    Friend WithEvents ToolStripMenuBtns As ToolStrip
    Friend WithEvents tsbMnuEkonomickeSubjekty As ToolStripMenuItem
    Friend WithEvents tsbMnuDluzniciPohledavek As ToolStripMenuItem
    Friend WithEvents tsbMnuPredplatiteleNotifikaci As ToolStripMenuItem
    Friend WithEvents tsbMnuPredplatiteleProLogin As ToolStripMenuItem
    Friend WithEvents tsbMnuSledovaneSubjekty As ToolStripMenuItem
    Friend WithEvents tsbMnuOvereniSubjektu As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents tsbMnuStavyKonkursu As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents tsbMnuSeznamUdalosti As ToolStripMenuItem
    Friend WithEvents tsbMnuAutoOverovani As ToolStripMenuItem
    Friend WithEvents tspMnuWebovaAplikaceISIR As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents tsbMnuListaOtevrenychOken As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents tsbMnuNastaveni As ToolStripMenuItem
    Friend WithEvents tspMnuSystemoveInformace As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents tsbMnuWinUsporadat As ToolStripMenuItem
    Friend WithEvents tsbMnuWinMinimalizovat As ToolStripMenuItem
    Friend WithEvents tsbMnuWinObnovit As ToolStripMenuItem
    Friend WithEvents tsbMnuWinZavritVse As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents tsbMnuShowAktivniPozadi As ToolStripMenuItem
    Friend WithEvents tsbMnuDokumentace As ToolStripMenuItem
    Friend WithEvents tspMnuInsolvencniZakonNaWebu As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents tsbMnuHelpObsah As ToolStripMenuItem
    Friend WithEvents tsbMnuInfoOApl As ToolStripMenuItem
    Friend WithEvents tspOpenedWins As ToolStrip

#Region "prvky formuláře"
    ''' <summary>
    ''' Public and not WithEvents, so code outside the form can reach it, but its events cannot be
    ''' bound with a Handles clause.
    ''' </summary>
    Public m_PipeForServerLibrary As Syvafen.Fenix.NamedPipesLibrary.Models.NamedPipeServer
    ''' <summary>
    ''' WithEvents, so the form can bind the client's events with Handles clauses.
    ''' </summary>
    Private WithEvents m_PipeForClientLibrary As Syvafen.Fenix.NamedPipesLibrary.Models.NamedPipeClient
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can touch controls
    ''' without Invoke.
    ''' </summary>
    Private WithEvents mTmrPipeForServerStarter As Windows.Forms.Timer
#End Region '''''...prvky formuláře

#Region "jmenné proměnné formuláře"
    ''' <summary>
    ''' Nothing until assigned.
    ''' </summary>
    Private mMdiText As String

    ''' <summary>
    ''' Friend fields are visible across the assembly and stay Nothing until another part of the
    ''' program assigns them.
    ''' </summary>
    Friend ConnInfo As SpolecneKlient.SpojeniDb.ConnectionInfo
    Friend Majitel As SpolecneKlient.Majitel
    Friend PrihlasenaOsoba As SpolecneKlient.PrihlasenaOsoba
    Friend MojeAplikace As SpolecneKlient.Aplikace
    Private _Form As Form
    Private _zkratkaApp As String
#End Region

End Class ' mdiMain
