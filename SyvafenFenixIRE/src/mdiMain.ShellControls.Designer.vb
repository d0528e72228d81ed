Partial Class mdiMain
    Inherits Syvafen.Fenix.SpolecneKlient.mdiPredek

    Friend WithEvents meiHelpObsah As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents meiHelpIndex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents meiHelpSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents meiHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArrangeIconsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CascadeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents meiNastrojeNastaveni As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents tssStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents meiExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tssUzivatel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssDatum As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssCas As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tmrTimerCas As System.Windows.Forms.Timer
    Friend WithEvents tssServerDb As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents meiInfoOMajiteli As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents meiVybratMajitele As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssVerze As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents meiEvidenceUdalosti As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowToolbar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowStatus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VšeMinimalizovatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents hlpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents ČíselníkyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VšeObnovitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DokumentaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents meiUzivatelskaPrirucka As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents meiHelpNovinky As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbDokumentace As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbHelpObsah As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssOddelovac1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbWinUsporadat As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbWinMinimalizovat As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbWinObnovit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbWinZavritVse As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssOddelovac3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents imlIkony As System.Windows.Forms.ImageList
    Friend WithEvents mnuListaOtevrenychOken As System.Windows.Forms.ToolStripMenuItem

End Class
