Partial Class mdiMain
    Inherits Syvafen.Fenix.SpolecneKlient.mdiPredek

    Friend WithEvents tsbListaOtevrenychOken As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssOddelovac2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents meiAktualizaceNaWebu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssObdobiUCA As ToolStripStatusLabel
    Friend WithEvents cmsMenuOpenedWins As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuFormAktivovat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFormMinimalizovat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFormZavrit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFormObnovit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFormMaximalizovat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents meiUlohaRestart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents meiOvereniSubjektu As ToolStripMenuItem
    Friend WithEvents meiAktualizaceDatZISIR As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents meiCiselnikUdalostiISIR As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents meiPredplatiteleNotifikaci As ToolStripMenuItem
    Friend WithEvents tsbPredplatiteleNotifikaci As ToolStripButton
    Friend WithEvents tsbEkonomickeSubjekty As ToolStripButton
    Friend WithEvents meiStavyKonkursu As ToolStripMenuItem
    Friend WithEvents tsbStavyKonkursu As ToolStripButton
    Friend WithEvents meiEkonomickeSubjekty As ToolStripMenuItem
    Friend WithEvents meiSledovaneSubjekty As ToolStripMenuItem
    Friend WithEvents tsbSledovaneSubjekty As ToolStripButton
    Friend WithEvents tsbOvereniSubjektu As ToolStripButton
    Friend WithEvents mnuFormZavritVse As ToolStripMenuItem
    Friend WithEvents tsbNastaveni As ToolStripButton
    Friend WithEvents tsbSeznamUdalosti As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents meiAutoOverovani As ToolStripMenuItem
    Friend WithEvents tsbAutoOverovani As ToolStripButton
    Friend WithEvents meiDluzniciPohledavek As ToolStripMenuItem
    Friend WithEvents tsbDluzniciPohledavek As ToolStripButton
    Friend WithEvents meiWebovaAplikaceISIR As ToolStripMenuItem
    Friend WithEvents meiInsolvencniZakonNaWebu As ToolStripMenuItem
    Friend WithEvents tspWebovaAplikaceISIR As ToolStripButton
    Friend WithEvents tspInsolvencniZakonNaWebu As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem6 As ToolStripSeparator
    Friend WithEvents meiSystemoveInformace As ToolStripMenuItem
    Friend WithEvents tspSystemoveInformace As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
End Class
