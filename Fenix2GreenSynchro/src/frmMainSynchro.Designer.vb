<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainSynchro
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainSynchro))
        Me.tbcMain = New System.Windows.Forms.TabControl()
        Me.tpgObecne = New System.Windows.Forms.TabPage()
        Me.grbPredpisyVeVymahani = New System.Windows.Forms.GroupBox()
        Me.btnSynchroPreVyp = New System.Windows.Forms.Button()
        Me.grbPlaKal = New System.Windows.Forms.GroupBox()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.btnUhradyZapsat = New System.Windows.Forms.Button()
        Me.btnPKnacist = New System.Windows.Forms.Button()
        Me.grbRozpocet = New System.Windows.Forms.GroupBox()
        Me.btnRozpocetLogOld = New System.Windows.Forms.Button()
        Me.btnRozpocetLogAktual = New System.Windows.Forms.Button()
        Me.btnRozpocetTransfer = New System.Windows.Forms.Button()
        Me.grbPredpisyPohledavek = New System.Windows.Forms.GroupBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.btnSynchroProhVse = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.btnSynchroPredpisy = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.btnSynchroTypyPohledavek = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.btnSynchroDluzniky = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.lblNadpis = New System.Windows.Forms.Label()
        Me.grbNastaveniPripojeni = New System.Windows.Forms.GroupBox()
        Me.chkPouzivatGreen = New System.Windows.Forms.CheckBox()
        Me.txtGreen = New System.Windows.Forms.TextBox()
        Me.txtFx = New System.Windows.Forms.TextBox()
        Me.lblGreenLbl = New System.Windows.Forms.Label()
        Me.lblFxLbl = New System.Windows.Forms.Label()
        Me.btnConnSettings = New System.Windows.Forms.Button()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.btnEksubLogOld = New System.Windows.Forms.Button()
        Me.btnEksubLogAktual = New System.Windows.Forms.Button()
        Me.grbSynchro = New System.Windows.Forms.GroupBox()
        Me.btnPoctySynchro = New System.Windows.Forms.Button()
        Me.btnEksubyOrganizace = New System.Windows.Forms.Button()
        Me.btnDuplicitniIca = New System.Windows.Forms.Button()
        Me.btnZobrazitLog = New System.Windows.Forms.Button()
        Me.lblAktualniOperace = New System.Windows.Forms.Label()
        Me.btnNaplnitOrganizace = New System.Windows.Forms.Button()
        Me.btnSynchroEksub = New System.Windows.Forms.Button()
        Me.btnAbout = New System.Windows.Forms.Button()
        Me.ttpTooltip = New System.Windows.Forms.ToolTip(Me.components)
        Me.tbcMain.SuspendLayout()
        Me.tpgObecne.SuspendLayout()
        Me.grbPredpisyVeVymahani.SuspendLayout()
        Me.grbPlaKal.SuspendLayout()
        Me.grbRozpocet.SuspendLayout()
        Me.grbPredpisyPohledavek.SuspendLayout()
        Me.grbNastaveniPripojeni.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbSynchro.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbcMain
        '
        Me.tbcMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbcMain.Controls.Add(Me.tpgObecne)
        Me.tbcMain.ItemSize = New System.Drawing.Size(71, 24)
        Me.tbcMain.Location = New System.Drawing.Point(4, 2)
        Me.tbcMain.Margin = New System.Windows.Forms.Padding(4)
        Me.tbcMain.Name = "tbcMain"
        Me.tbcMain.SelectedIndex = 0
        Me.tbcMain.Size = New System.Drawing.Size(1141, 554)
        Me.tbcMain.TabIndex = 0
        '
        'tpgObecne
        '
        Me.tpgObecne.Controls.Add(Me.grbPredpisyVeVymahani)
        Me.tpgObecne.Controls.Add(Me.grbPlaKal)
        Me.tpgObecne.Controls.Add(Me.grbPredpisyPohledavek)
        Me.tpgObecne.Controls.Add(Me.lblNadpis)
        Me.tpgObecne.Controls.Add(Me.grbNastaveniPripojeni)
        Me.tpgObecne.Controls.Add(Me.picLogo)
        Me.tpgObecne.Controls.Add(Me.btnEksubLogOld)
        Me.tpgObecne.Controls.Add(Me.btnEksubLogAktual)
        Me.tpgObecne.Controls.Add(Me.grbSynchro)
        Me.tpgObecne.Controls.Add(Me.btnAbout)
        Me.tpgObecne.Location = New System.Drawing.Point(4, 28)
        Me.tpgObecne.Margin = New System.Windows.Forms.Padding(4)
        Me.tpgObecne.Name = "tpgObecne"
        Me.tpgObecne.Padding = New System.Windows.Forms.Padding(4)
        Me.tpgObecne.Size = New System.Drawing.Size(1133, 522)
        Me.tpgObecne.TabIndex = 1
        Me.tpgObecne.Text = "   Obecné    "
        Me.tpgObecne.UseVisualStyleBackColor = True
        '
        'grbPredpisyVeVymahani
        '
        Me.grbPredpisyVeVymahani.Controls.Add(Me.btnSynchroPreVyp)
        Me.grbPredpisyVeVymahani.Location = New System.Drawing.Point(23, 455)
        Me.grbPredpisyVeVymahani.Margin = New System.Windows.Forms.Padding(4)
        Me.grbPredpisyVeVymahani.Name = "grbPredpisyVeVymahani"
        Me.grbPredpisyVeVymahani.Padding = New System.Windows.Forms.Padding(4)
        Me.grbPredpisyVeVymahani.Size = New System.Drawing.Size(1079, 62)
        Me.grbPredpisyVeVymahani.TabIndex = 5
        Me.grbPredpisyVeVymahani.TabStop = False
        Me.grbPredpisyVeVymahani.Text = "Synchronizace předpisů  ve Vymáhání Green do pohledávek Fenix"
        '
        'btnSynchroPreVyp
        '
        Me.btnSynchroPreVyp.Location = New System.Drawing.Point(23, 18)
        Me.btnSynchroPreVyp.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSynchroPreVyp.Name = "btnSynchroPreVyp"
        Me.btnSynchroPreVyp.Size = New System.Drawing.Size(240, 31)
        Me.btnSynchroPreVyp.TabIndex = 8
        Me.btnSynchroPreVyp.Text = "Synchronizovat předpisy"
        Me.btnSynchroPreVyp.UseVisualStyleBackColor = True
        '
        'grbPlaKal
        '
        Me.grbPlaKal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbPlaKal.Controls.Add(Me.btnTest)
        Me.grbPlaKal.Controls.Add(Me.btnUhradyZapsat)
        Me.grbPlaKal.Controls.Add(Me.btnPKnacist)
        Me.grbPlaKal.Controls.Add(Me.grbRozpocet)
        Me.grbPlaKal.Location = New System.Drawing.Point(23, 326)
        Me.grbPlaKal.Margin = New System.Windows.Forms.Padding(4)
        Me.grbPlaKal.Name = "grbPlaKal"
        Me.grbPlaKal.Padding = New System.Windows.Forms.Padding(4)
        Me.grbPlaKal.Size = New System.Drawing.Size(1083, 73)
        Me.grbPlaKal.TabIndex = 1
        Me.grbPlaKal.TabStop = False
        Me.grbPlaKal.Text = "Platební kalendář a úhrady"
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(563, 23)
        Me.btnTest.Margin = New System.Windows.Forms.Padding(4)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(240, 31)
        Me.btnTest.TabIndex = 1
        Me.btnTest.Text = "Testovací - odstranit"
        Me.btnTest.UseVisualStyleBackColor = True
        Me.btnTest.Visible = False
        '
        'btnUhradyZapsat
        '
        Me.btnUhradyZapsat.Enabled = False
        Me.btnUhradyZapsat.Location = New System.Drawing.Point(295, 23)
        Me.btnUhradyZapsat.Margin = New System.Windows.Forms.Padding(4)
        Me.btnUhradyZapsat.Name = "btnUhradyZapsat"
        Me.btnUhradyZapsat.Size = New System.Drawing.Size(240, 31)
        Me.btnUhradyZapsat.TabIndex = 0
        Me.btnUhradyZapsat.Text = "Zápis úhrad do Helios Green"
        Me.btnUhradyZapsat.UseVisualStyleBackColor = True
        Me.btnUhradyZapsat.Visible = False
        '
        'btnPKnacist
        '
        Me.btnPKnacist.Location = New System.Drawing.Point(24, 23)
        Me.btnPKnacist.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPKnacist.Name = "btnPKnacist"
        Me.btnPKnacist.Size = New System.Drawing.Size(240, 31)
        Me.btnPKnacist.TabIndex = 0
        Me.btnPKnacist.Text = "Načtení platebního kalendáře"
        Me.btnPKnacist.UseVisualStyleBackColor = True
        '
        'grbRozpocet
        '
        Me.grbRozpocet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbRozpocet.Controls.Add(Me.btnRozpocetLogOld)
        Me.grbRozpocet.Controls.Add(Me.btnRozpocetLogAktual)
        Me.grbRozpocet.Controls.Add(Me.btnRozpocetTransfer)
        Me.grbRozpocet.Enabled = False
        Me.grbRozpocet.Location = New System.Drawing.Point(823, 5)
        Me.grbRozpocet.Margin = New System.Windows.Forms.Padding(4)
        Me.grbRozpocet.Name = "grbRozpocet"
        Me.grbRozpocet.Padding = New System.Windows.Forms.Padding(4)
        Me.grbRozpocet.Size = New System.Drawing.Size(1076, 70)
        Me.grbRozpocet.TabIndex = 1
        Me.grbRozpocet.TabStop = False
        Me.grbRozpocet.Text = "Přenos rozpočtu do Helios Green"
        Me.grbRozpocet.Visible = False
        '
        'btnRozpocetLogOld
        '
        Me.btnRozpocetLogOld.Location = New System.Drawing.Point(583, 23)
        Me.btnRozpocetLogOld.Margin = New System.Windows.Forms.Padding(4)
        Me.btnRozpocetLogOld.Name = "btnRozpocetLogOld"
        Me.btnRozpocetLogOld.Size = New System.Drawing.Size(233, 33)
        Me.btnRozpocetLogOld.TabIndex = 0
        Me.btnRozpocetLogOld.Text = " Zobrazit starší protokoly ..."
        Me.btnRozpocetLogOld.UseVisualStyleBackColor = True
        '
        'btnRozpocetLogAktual
        '
        Me.btnRozpocetLogAktual.Location = New System.Drawing.Point(304, 23)
        Me.btnRozpocetLogAktual.Margin = New System.Windows.Forms.Padding(4)
        Me.btnRozpocetLogAktual.Name = "btnRozpocetLogAktual"
        Me.btnRozpocetLogAktual.Size = New System.Drawing.Size(233, 33)
        Me.btnRozpocetLogAktual.TabIndex = 0
        Me.btnRozpocetLogAktual.Text = "Zobrazit dnešní protokol"
        Me.btnRozpocetLogAktual.UseVisualStyleBackColor = True
        '
        'btnRozpocetTransfer
        '
        Me.btnRozpocetTransfer.Location = New System.Drawing.Point(24, 23)
        Me.btnRozpocetTransfer.Margin = New System.Windows.Forms.Padding(4)
        Me.btnRozpocetTransfer.Name = "btnRozpocetTransfer"
        Me.btnRozpocetTransfer.Size = New System.Drawing.Size(240, 31)
        Me.btnRozpocetTransfer.TabIndex = 0
        Me.btnRozpocetTransfer.Text = "Přenést nyní"
        Me.btnRozpocetTransfer.UseVisualStyleBackColor = True
        '
        'grbPredpisyPohledavek
        '
        Me.grbPredpisyPohledavek.Controls.Add(Me.Button6)
        Me.grbPredpisyPohledavek.Controls.Add(Me.btnSynchroProhVse)
        Me.grbPredpisyPohledavek.Controls.Add(Me.Button5)
        Me.grbPredpisyPohledavek.Controls.Add(Me.btnSynchroPredpisy)
        Me.grbPredpisyPohledavek.Controls.Add(Me.Button4)
        Me.grbPredpisyPohledavek.Controls.Add(Me.btnSynchroTypyPohledavek)
        Me.grbPredpisyPohledavek.Controls.Add(Me.Button3)
        Me.grbPredpisyPohledavek.Controls.Add(Me.btnSynchroDluzniky)
        Me.grbPredpisyPohledavek.Controls.Add(Me.Button1)
        Me.grbPredpisyPohledavek.Controls.Add(Me.Button2)
        Me.grbPredpisyPohledavek.Location = New System.Drawing.Point(23, 400)
        Me.grbPredpisyPohledavek.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.grbPredpisyPohledavek.Name = "grbPredpisyPohledavek"
        Me.grbPredpisyPohledavek.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.grbPredpisyPohledavek.Size = New System.Drawing.Size(1076, 62)
        Me.grbPredpisyPohledavek.TabIndex = 4
        Me.grbPredpisyPohledavek.TabStop = False
        Me.grbPredpisyPohledavek.Text = "Synchronizace předpisů pohledávek Fenixu do předpisů Greenu"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(532, -273)
        Me.Button6.Margin = New System.Windows.Forms.Padding(4)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(233, 33)
        Me.Button6.TabIndex = 7
        Me.Button6.Text = "Počty vět k synchronizaci ..."
        Me.Button6.UseVisualStyleBackColor = True
        '
        'btnSynchroProhVse
        '
        Me.btnSynchroProhVse.Location = New System.Drawing.Point(823, 21)
        Me.btnSynchroProhVse.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSynchroProhVse.Name = "btnSynchroProhVse"
        Me.btnSynchroProhVse.Size = New System.Drawing.Size(240, 31)
        Me.btnSynchroProhVse.TabIndex = 4
        Me.btnSynchroProhVse.Text = "Synchronizovat pohledávky &vše"
        Me.ttpTooltip.SetToolTip(Me.btnSynchroProhVse, "Okamžité provedení synchronizace dle změn od poslední synchronizace")
        Me.btnSynchroProhVse.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(532, -218)
        Me.Button5.Margin = New System.Windows.Forms.Padding(4)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(233, 33)
        Me.Button5.TabIndex = 6
        Me.Button5.Text = "  Ek. subjekty a organizace ..."
        Me.Button5.UseVisualStyleBackColor = True
        '
        'btnSynchroPredpisy
        '
        Me.btnSynchroPredpisy.Location = New System.Drawing.Point(563, 21)
        Me.btnSynchroPredpisy.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSynchroPredpisy.Name = "btnSynchroPredpisy"
        Me.btnSynchroPredpisy.Size = New System.Drawing.Size(240, 31)
        Me.btnSynchroPredpisy.TabIndex = 3
        Me.btnSynchroPredpisy.Text = "Synchronizovat &předpisy"
        Me.ttpTooltip.SetToolTip(Me.btnSynchroPredpisy, "Okamžité provedení synchronizace dle změn od poslední synchronizace")
        Me.btnSynchroPredpisy.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(800, -273)
        Me.Button4.Margin = New System.Windows.Forms.Padding(4)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(233, 33)
        Me.Button4.TabIndex = 5
        Me.Button4.Text = "Zkontrolovat duplicitní IČa"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'btnSynchroTypyPohledavek
        '
        Me.btnSynchroTypyPohledavek.Location = New System.Drawing.Point(293, 21)
        Me.btnSynchroTypyPohledavek.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSynchroTypyPohledavek.Name = "btnSynchroTypyPohledavek"
        Me.btnSynchroTypyPohledavek.Size = New System.Drawing.Size(240, 31)
        Me.btnSynchroTypyPohledavek.TabIndex = 2
        Me.btnSynchroTypyPohledavek.Text = "Synchronizovat &typy pohledávek"
        Me.ttpTooltip.SetToolTip(Me.btnSynchroTypyPohledavek, "Okamžité provedení synchronizace dle změn od poslední synchronizace")
        Me.btnSynchroTypyPohledavek.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(801, -218)
        Me.Button3.Margin = New System.Windows.Forms.Padding(4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(233, 33)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "  Zobrazit &log synchronizace ..."
        Me.Button3.UseVisualStyleBackColor = True
        '
        'btnSynchroDluzniky
        '
        Me.btnSynchroDluzniky.Location = New System.Drawing.Point(23, 21)
        Me.btnSynchroDluzniky.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSynchroDluzniky.Name = "btnSynchroDluzniky"
        Me.btnSynchroDluzniky.Size = New System.Drawing.Size(240, 31)
        Me.btnSynchroDluzniky.TabIndex = 1
        Me.btnSynchroDluzniky.Text = "Synchronizovat &dlužníky"
        Me.ttpTooltip.SetToolTip(Me.btnSynchroDluzniky, "Okamžité provedení synchronizace dle změn od poslední synchronizace")
        Me.btnSynchroDluzniky.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(261, -273)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(233, 33)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "&Synchronizovat nyní"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(261, -218)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(233, 33)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "&Prvotní naplnění Organizací"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'lblNadpis
        '
        Me.lblNadpis.AutoSize = True
        Me.lblNadpis.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblNadpis.Location = New System.Drawing.Point(163, 33)
        Me.lblNadpis.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNadpis.Name = "lblNadpis"
        Me.lblNadpis.Size = New System.Drawing.Size(459, 28)
        Me.lblNadpis.TabIndex = 3
        Me.lblNadpis.Text = "Synchronizace Helios Pantheon - Fenix"
        '
        'grbNastaveniPripojeni
        '
        Me.grbNastaveniPripojeni.Controls.Add(Me.chkPouzivatGreen)
        Me.grbNastaveniPripojeni.Controls.Add(Me.txtGreen)
        Me.grbNastaveniPripojeni.Controls.Add(Me.txtFx)
        Me.grbNastaveniPripojeni.Controls.Add(Me.lblGreenLbl)
        Me.grbNastaveniPripojeni.Controls.Add(Me.lblFxLbl)
        Me.grbNastaveniPripojeni.Controls.Add(Me.btnConnSettings)
        Me.grbNastaveniPripojeni.Location = New System.Drawing.Point(23, 86)
        Me.grbNastaveniPripojeni.Margin = New System.Windows.Forms.Padding(4)
        Me.grbNastaveniPripojeni.Name = "grbNastaveniPripojeni"
        Me.grbNastaveniPripojeni.Padding = New System.Windows.Forms.Padding(4)
        Me.grbNastaveniPripojeni.Size = New System.Drawing.Size(847, 117)
        Me.grbNastaveniPripojeni.TabIndex = 2
        Me.grbNastaveniPripojeni.TabStop = False
        Me.grbNastaveniPripojeni.Text = "Nastavení připojení"
        '
        'chkPouzivatGreen
        '
        Me.chkPouzivatGreen.AutoSize = True
        Me.chkPouzivatGreen.Enabled = False
        Me.chkPouzivatGreen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.chkPouzivatGreen.Location = New System.Drawing.Point(69, 89)
        Me.chkPouzivatGreen.Margin = New System.Windows.Forms.Padding(4)
        Me.chkPouzivatGreen.Name = "chkPouzivatGreen"
        Me.chkPouzivatGreen.Size = New System.Drawing.Size(332, 24)
        Me.chkPouzivatGreen.TabIndex = 4
        Me.chkPouzivatGreen.Text = "Používat vazbu na Helios Pantheon"
        Me.chkPouzivatGreen.UseVisualStyleBackColor = True
        '
        'txtGreen
        '
        Me.txtGreen.Location = New System.Drawing.Point(88, 57)
        Me.txtGreen.Margin = New System.Windows.Forms.Padding(4)
        Me.txtGreen.Name = "txtGreen"
        Me.txtGreen.ReadOnly = True
        Me.txtGreen.Size = New System.Drawing.Size(484, 22)
        Me.txtGreen.TabIndex = 3
        '
        'txtFx
        '
        Me.txtFx.Location = New System.Drawing.Point(88, 19)
        Me.txtFx.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFx.Name = "txtFx"
        Me.txtFx.ReadOnly = True
        Me.txtFx.Size = New System.Drawing.Size(484, 22)
        Me.txtFx.TabIndex = 3
        '
        'lblGreenLbl
        '
        Me.lblGreenLbl.AutoSize = True
        Me.lblGreenLbl.Location = New System.Drawing.Point(13, 63)
        Me.lblGreenLbl.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblGreenLbl.Name = "lblGreenLbl"
        Me.lblGreenLbl.Size = New System.Drawing.Size(67, 16)
        Me.lblGreenLbl.TabIndex = 2
        Me.lblGreenLbl.Text = "Pantheon:"
        '
        'lblFxLbl
        '
        Me.lblFxLbl.AutoSize = True
        Me.lblFxLbl.Location = New System.Drawing.Point(13, 25)
        Me.lblFxLbl.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFxLbl.Name = "lblFxLbl"
        Me.lblFxLbl.Size = New System.Drawing.Size(42, 16)
        Me.lblFxLbl.TabIndex = 1
        Me.lblFxLbl.Text = "Fenix:"
        '
        'btnConnSettings
        '
        Me.btnConnSettings.Location = New System.Drawing.Point(583, 30)
        Me.btnConnSettings.Margin = New System.Windows.Forms.Padding(4)
        Me.btnConnSettings.Name = "btnConnSettings"
        Me.btnConnSettings.Size = New System.Drawing.Size(233, 33)
        Me.btnConnSettings.TabIndex = 0
        Me.btnConnSettings.Text = "  Změnit &nastavení připojení ..."
        Me.ttpTooltip.SetToolTip(Me.btnConnSettings, "Prohlížení či změna parametrů pro připojení k systémům Helios Fenix a Helios Gree" &
        "n")
        Me.btnConnSettings.UseVisualStyleBackColor = True
        '
        'picLogo
        '
        Me.picLogo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picLogo.Image = My.Resources.Resources.helios_bezR
        Me.picLogo.Location = New System.Drawing.Point(23, 12)
        Me.picLogo.Margin = New System.Windows.Forms.Padding(4)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(91, 54)
        Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picLogo.TabIndex = 1
        Me.picLogo.TabStop = False
        '
        'btnEksubLogOld
        '
        Me.btnEksubLogOld.Location = New System.Drawing.Point(848, 276)
        Me.btnEksubLogOld.Margin = New System.Windows.Forms.Padding(4)
        Me.btnEksubLogOld.Name = "btnEksubLogOld"
        Me.btnEksubLogOld.Size = New System.Drawing.Size(240, 31)
        Me.btnEksubLogOld.TabIndex = 0
        Me.btnEksubLogOld.Text = " Zobrazit starší pr&otokoly ..."
        Me.ttpTooltip.SetToolTip(Me.btnEksubLogOld, "Výběr a zobrazení uložených protokolů o synchronizaci")
        Me.btnEksubLogOld.UseVisualStyleBackColor = True
        Me.btnEksubLogOld.Visible = False
        '
        'btnEksubLogAktual
        '
        Me.btnEksubLogAktual.Location = New System.Drawing.Point(848, 241)
        Me.btnEksubLogAktual.Margin = New System.Windows.Forms.Padding(4)
        Me.btnEksubLogAktual.Name = "btnEksubLogAktual"
        Me.btnEksubLogAktual.Size = New System.Drawing.Size(240, 31)
        Me.btnEksubLogAktual.TabIndex = 0
        Me.btnEksubLogAktual.Text = "Zobrazit &dnešní protokol"
        Me.ttpTooltip.SetToolTip(Me.btnEksubLogAktual, "Zobrazení aktuálního protokolu o synchronizaci")
        Me.btnEksubLogAktual.UseVisualStyleBackColor = True
        Me.btnEksubLogAktual.Visible = False
        '
        'grbSynchro
        '
        Me.grbSynchro.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbSynchro.Controls.Add(Me.btnPoctySynchro)
        Me.grbSynchro.Controls.Add(Me.btnEksubyOrganizace)
        Me.grbSynchro.Controls.Add(Me.btnDuplicitniIca)
        Me.grbSynchro.Controls.Add(Me.btnZobrazitLog)
        Me.grbSynchro.Controls.Add(Me.lblAktualniOperace)
        Me.grbSynchro.Controls.Add(Me.btnNaplnitOrganizace)
        Me.grbSynchro.Controls.Add(Me.btnSynchroEksub)
        Me.grbSynchro.Location = New System.Drawing.Point(23, 207)
        Me.grbSynchro.Margin = New System.Windows.Forms.Padding(4)
        Me.grbSynchro.Name = "grbSynchro"
        Me.grbSynchro.Padding = New System.Windows.Forms.Padding(4)
        Me.grbSynchro.Size = New System.Drawing.Size(1076, 118)
        Me.grbSynchro.TabIndex = 1
        Me.grbSynchro.TabStop = False
        Me.grbSynchro.Text = "Synchronizace ekonomických subjektů a organizací"
        '
        'btnPoctySynchro
        '
        Me.btnPoctySynchro.Location = New System.Drawing.Point(295, 23)
        Me.btnPoctySynchro.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPoctySynchro.Name = "btnPoctySynchro"
        Me.btnPoctySynchro.Size = New System.Drawing.Size(240, 31)
        Me.btnPoctySynchro.TabIndex = 7
        Me.btnPoctySynchro.Text = "Počty vět k synchronizaci ..."
        Me.ttpTooltip.SetToolTip(Me.btnPoctySynchro, "Zobrazí počty záznamů, které by byly přenášeny při následnující synchronizaci")
        Me.btnPoctySynchro.UseVisualStyleBackColor = True
        '
        'btnEksubyOrganizace
        '
        Me.btnEksubyOrganizace.Location = New System.Drawing.Point(296, 74)
        Me.btnEksubyOrganizace.Margin = New System.Windows.Forms.Padding(4)
        Me.btnEksubyOrganizace.Name = "btnEksubyOrganizace"
        Me.btnEksubyOrganizace.Size = New System.Drawing.Size(240, 31)
        Me.btnEksubyOrganizace.TabIndex = 6
        Me.btnEksubyOrganizace.Text = "  Ek. subjekty a organizace ..."
        Me.ttpTooltip.SetToolTip(Me.btnEksubyOrganizace, "Zobrazí přehled ekonomických subjektů a organizací a jejich propojení ")
        Me.btnEksubyOrganizace.UseVisualStyleBackColor = True
        '
        'btnDuplicitniIca
        '
        Me.btnDuplicitniIca.Location = New System.Drawing.Point(563, 23)
        Me.btnDuplicitniIca.Margin = New System.Windows.Forms.Padding(4)
        Me.btnDuplicitniIca.Name = "btnDuplicitniIca"
        Me.btnDuplicitniIca.Size = New System.Drawing.Size(240, 31)
        Me.btnDuplicitniIca.TabIndex = 5
        Me.btnDuplicitniIca.Text = "Zkontrolovat duplicitní IČa"
        Me.ttpTooltip.SetToolTip(Me.btnDuplicitniIca, "Zkontroluje, zdali fenixová databáze neobsahuje duplicitní IČa")
        Me.btnDuplicitniIca.UseVisualStyleBackColor = True
        '
        'btnZobrazitLog
        '
        Me.btnZobrazitLog.Location = New System.Drawing.Point(565, 74)
        Me.btnZobrazitLog.Margin = New System.Windows.Forms.Padding(4)
        Me.btnZobrazitLog.Name = "btnZobrazitLog"
        Me.btnZobrazitLog.Size = New System.Drawing.Size(240, 31)
        Me.btnZobrazitLog.TabIndex = 4
        Me.btnZobrazitLog.Text = "  Zobrazit &log synchronizace ..."
        Me.ttpTooltip.SetToolTip(Me.btnZobrazitLog, "Zobrazí protokoly o proběhlých synchronizacích")
        Me.btnZobrazitLog.UseVisualStyleBackColor = True
        '
        'lblAktualniOperace
        '
        Me.lblAktualniOperace.AutoSize = True
        Me.lblAktualniOperace.Font = New System.Drawing.Font("Arial", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblAktualniOperace.ForeColor = System.Drawing.Color.Navy
        Me.lblAktualniOperace.Location = New System.Drawing.Point(20, 55)
        Me.lblAktualniOperace.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAktualniOperace.Name = "lblAktualniOperace"
        Me.lblAktualniOperace.Size = New System.Drawing.Size(47, 24)
        Me.lblAktualniOperace.TabIndex = 1
        Me.lblAktualniOperace.Text = "Info"
        Me.lblAktualniOperace.Visible = False
        '
        'btnNaplnitOrganizace
        '
        Me.btnNaplnitOrganizace.Location = New System.Drawing.Point(25, 74)
        Me.btnNaplnitOrganizace.Margin = New System.Windows.Forms.Padding(4)
        Me.btnNaplnitOrganizace.Name = "btnNaplnitOrganizace"
        Me.btnNaplnitOrganizace.Size = New System.Drawing.Size(240, 31)
        Me.btnNaplnitOrganizace.TabIndex = 0
        Me.btnNaplnitOrganizace.Text = "&Prvotní naplnění Organizací"
        Me.ttpTooltip.SetToolTip(Me.btnNaplnitOrganizace, "Přenos dosud nepřenesených ekonomických subjektů do Helios Green " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(počáteční naplnění Organi" &
        "zací)")
        Me.btnNaplnitOrganizace.UseVisualStyleBackColor = True
        '
        'btnSynchroEksub
        '
        Me.btnSynchroEksub.Location = New System.Drawing.Point(24, 23)
        Me.btnSynchroEksub.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSynchroEksub.Name = "btnSynchroEksub"
        Me.btnSynchroEksub.Size = New System.Drawing.Size(240, 31)
        Me.btnSynchroEksub.TabIndex = 0
        Me.btnSynchroEksub.Text = "&Synchronizovat nyní"
        Me.ttpTooltip.SetToolTip(Me.btnSynchroEksub, "Okamžité provedení synchronizace dle změn od poslední synchronizace")
        Me.btnSynchroEksub.UseVisualStyleBackColor = True
        '
        'btnAbout
        '
        Me.btnAbout.Location = New System.Drawing.Point(605, 31)
        Me.btnAbout.Margin = New System.Windows.Forms.Padding(4)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(233, 33)
        Me.btnAbout.TabIndex = 0
        Me.btnAbout.Text = "  O &aplikaci ..."
        Me.ttpTooltip.SetToolTip(Me.btnAbout, "O aplikaci ...")
        Me.btnAbout.UseVisualStyleBackColor = True
        '
        'ttpTooltip
        '
        Me.ttpTooltip.IsBalloon = True
        '
        'frmMainSynchro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1147, 558)
        Me.Controls.Add(Me.tbcMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmMainSynchro"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Synchronizace Helios Pantheon - Helios Fenix"
        Me.tbcMain.ResumeLayout(False)
        Me.tpgObecne.ResumeLayout(False)
        Me.tpgObecne.PerformLayout()
        Me.grbPredpisyVeVymahani.ResumeLayout(False)
        Me.grbPlaKal.ResumeLayout(False)
        Me.grbRozpocet.ResumeLayout(False)
        Me.grbPredpisyPohledavek.ResumeLayout(False)
        Me.grbNastaveniPripojeni.ResumeLayout(False)
        Me.grbNastaveniPripojeni.PerformLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbSynchro.ResumeLayout(False)
        Me.grbSynchro.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbcMain As System.Windows.Forms.TabControl
    Friend WithEvents tpgObecne As System.Windows.Forms.TabPage
    Friend WithEvents btnConnSettings As System.Windows.Forms.Button
    Friend WithEvents grbSynchro As System.Windows.Forms.GroupBox
    Friend WithEvents btnSynchroEksub As System.Windows.Forms.Button
    Friend WithEvents btnEksubLogAktual As System.Windows.Forms.Button
    Friend WithEvents grbRozpocet As System.Windows.Forms.GroupBox
    Friend WithEvents btnRozpocetLogAktual As System.Windows.Forms.Button
    Friend WithEvents btnRozpocetTransfer As System.Windows.Forms.Button
    Friend WithEvents btnRozpocetLogOld As System.Windows.Forms.Button
    Friend WithEvents btnEksubLogOld As System.Windows.Forms.Button
    Friend WithEvents ttpTooltip As System.Windows.Forms.ToolTip
    Friend WithEvents btnNaplnitOrganizace As System.Windows.Forms.Button
    Friend WithEvents grbPlaKal As System.Windows.Forms.GroupBox
    Friend WithEvents btnUhradyZapsat As System.Windows.Forms.Button
    Friend WithEvents btnPKnacist As System.Windows.Forms.Button
    Friend WithEvents btnAbout As System.Windows.Forms.Button
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblAktualniOperace As System.Windows.Forms.Label
    Friend WithEvents lblNadpis As System.Windows.Forms.Label
    Friend WithEvents grbNastaveniPripojeni As System.Windows.Forms.GroupBox
    Friend WithEvents lblGreenLbl As System.Windows.Forms.Label
    Friend WithEvents lblFxLbl As System.Windows.Forms.Label
    Friend WithEvents txtGreen As System.Windows.Forms.TextBox
    Friend WithEvents txtFx As System.Windows.Forms.TextBox
    Friend WithEvents btnZobrazitLog As System.Windows.Forms.Button
    Friend WithEvents chkPouzivatGreen As System.Windows.Forms.CheckBox
    Friend WithEvents btnDuplicitniIca As System.Windows.Forms.Button
    Friend WithEvents btnEksubyOrganizace As System.Windows.Forms.Button
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents btnPoctySynchro As System.Windows.Forms.Button
    Friend WithEvents grbPredpisyPohledavek As System.Windows.Forms.GroupBox
    Friend WithEvents btnSynchroDluzniky As System.Windows.Forms.Button
    Friend WithEvents btnSynchroTypyPohledavek As System.Windows.Forms.Button
    Friend WithEvents btnSynchroPredpisy As System.Windows.Forms.Button
    Friend WithEvents btnSynchroProhVse As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btnSynchroPreVyp As System.Windows.Forms.Button
    Friend WithEvents grbPredpisyVeVymahani As System.Windows.Forms.GroupBox

End Class
