<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmStavSubjektuISIR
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmStavSubjektuISIR))
        Me.btnZavrit = New System.Windows.Forms.Button()
        Me.dgvData = New System.Windows.Forms.DataGridView()
        Me.tbcStavIsir = New System.Windows.Forms.TabControl()
        Me.tpgNalezeneSubjekty = New System.Windows.Forms.TabPage()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.tpgDetailSubjektu = New System.Windows.Forms.TabPage()
        Me.linkUrl = New System.Windows.Forms.LinkLabel()
        Me.txtTitulPred = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTitulZa = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtJmeno = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNazev = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCasSynchronizace = New System.Windows.Forms.TextBox()
        Me.txtRocnik = New System.Windows.Forms.TextBox()
        Me.txtDruhAdresy = New System.Windows.Forms.TextBox()
        Me.txtVec = New System.Windows.Forms.TextBox()
        Me.txtOkres = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtUlice = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtCisloSenatu = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtPsc = New System.Windows.Forms.TextBox()
        Me.txtRelevance = New System.Windows.Forms.TextBox()
        Me.txtNazevOrganizace = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtStavKonkursu = New System.Windows.Forms.TextBox()
        Me.txtStat = New System.Windows.Forms.TextBox()
        Me.txtDruhVec = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtObec = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtDatNarozeni = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtRc = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtIco = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblInfoNalezeno = New System.Windows.Forms.Label()
        Me.btnDetailWww = New System.Windows.Forms.Button()
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbcStavIsir.SuspendLayout()
        Me.tpgNalezeneSubjekty.SuspendLayout()
        Me.tpgDetailSubjektu.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnZavrit
        '
        Me.btnZavrit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnZavrit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnZavrit.Location = New System.Drawing.Point(744, 366)
        Me.btnZavrit.Name = "btnZavrit"
        Me.btnZavrit.Size = New System.Drawing.Size(109, 23)
        Me.btnZavrit.TabIndex = 0
        Me.btnZavrit.Text = "Zavřít"
        Me.btnZavrit.UseVisualStyleBackColor = True
        '
        'dgvData
        '
        Me.dgvData.AllowUserToAddRows = False
        Me.dgvData.AllowUserToDeleteRows = False
        Me.dgvData.AllowUserToResizeRows = False
        Me.dgvData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvData.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvData.Location = New System.Drawing.Point(6, 32)
        Me.dgvData.Name = "dgvData"
        Me.dgvData.RowHeadersVisible = False
        Me.dgvData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvData.Size = New System.Drawing.Size(835, 277)
        Me.dgvData.TabIndex = 1
        '
        'tbcStavIsir
        '
        Me.tbcStavIsir.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbcStavIsir.Controls.Add(Me.tpgNalezeneSubjekty)
        Me.tbcStavIsir.Controls.Add(Me.tpgDetailSubjektu)
        Me.tbcStavIsir.Location = New System.Drawing.Point(2, 1)
        Me.tbcStavIsir.Name = "tbcStavIsir"
        Me.tbcStavIsir.SelectedIndex = 0
        Me.tbcStavIsir.Size = New System.Drawing.Size(855, 359)
        Me.tbcStavIsir.TabIndex = 2
        '
        'tpgNalezeneSubjekty
        '
        Me.tpgNalezeneSubjekty.Controls.Add(Me.dgvData)
        Me.tpgNalezeneSubjekty.Controls.Add(Me.Label13)
        Me.tpgNalezeneSubjekty.Location = New System.Drawing.Point(4, 22)
        Me.tpgNalezeneSubjekty.Name = "tpgNalezeneSubjekty"
        Me.tpgNalezeneSubjekty.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgNalezeneSubjekty.Size = New System.Drawing.Size(847, 333)
        Me.tpgNalezeneSubjekty.TabIndex = 0
        Me.tpgNalezeneSubjekty.Text = "Nalezené subjekty v ISIR"
        Me.tpgNalezeneSubjekty.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(171, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "V insolvenčním rejstříku nalezeno:"
        '
        'tpgDetailSubjektu
        '
        Me.tpgDetailSubjektu.Controls.Add(Me.linkUrl)
        Me.tpgDetailSubjektu.Controls.Add(Me.txtTitulPred)
        Me.tpgDetailSubjektu.Controls.Add(Me.Label5)
        Me.tpgDetailSubjektu.Controls.Add(Me.txtTitulZa)
        Me.tpgDetailSubjektu.Controls.Add(Me.Label4)
        Me.tpgDetailSubjektu.Controls.Add(Me.txtJmeno)
        Me.tpgDetailSubjektu.Controls.Add(Me.Label3)
        Me.tpgDetailSubjektu.Controls.Add(Me.txtNazev)
        Me.tpgDetailSubjektu.Controls.Add(Me.Label2)
        Me.tpgDetailSubjektu.Controls.Add(Me.txtCasSynchronizace)
        Me.tpgDetailSubjektu.Controls.Add(Me.txtRocnik)
        Me.tpgDetailSubjektu.Controls.Add(Me.txtDruhAdresy)
        Me.tpgDetailSubjektu.Controls.Add(Me.txtVec)
        Me.tpgDetailSubjektu.Controls.Add(Me.txtOkres)
        Me.tpgDetailSubjektu.Controls.Add(Me.Label22)
        Me.tpgDetailSubjektu.Controls.Add(Me.Label18)
        Me.tpgDetailSubjektu.Controls.Add(Me.txtUlice)
        Me.tpgDetailSubjektu.Controls.Add(Me.Label21)
        Me.tpgDetailSubjektu.Controls.Add(Me.Label17)
        Me.tpgDetailSubjektu.Controls.Add(Me.Label12)
        Me.tpgDetailSubjektu.Controls.Add(Me.txtCisloSenatu)
        Me.tpgDetailSubjektu.Controls.Add(Me.Label8)
        Me.tpgDetailSubjektu.Controls.Add(Me.Label16)
        Me.tpgDetailSubjektu.Controls.Add(Me.txtPsc)
        Me.tpgDetailSubjektu.Controls.Add(Me.txtRelevance)
        Me.tpgDetailSubjektu.Controls.Add(Me.txtNazevOrganizace)
        Me.tpgDetailSubjektu.Controls.Add(Me.Label20)
        Me.tpgDetailSubjektu.Controls.Add(Me.Label10)
        Me.tpgDetailSubjektu.Controls.Add(Me.Label15)
        Me.tpgDetailSubjektu.Controls.Add(Me.txtStavKonkursu)
        Me.tpgDetailSubjektu.Controls.Add(Me.txtStat)
        Me.tpgDetailSubjektu.Controls.Add(Me.txtDruhVec)
        Me.tpgDetailSubjektu.Controls.Add(Me.Label19)
        Me.tpgDetailSubjektu.Controls.Add(Me.Label11)
        Me.tpgDetailSubjektu.Controls.Add(Me.Label14)
        Me.tpgDetailSubjektu.Controls.Add(Me.txtObec)
        Me.tpgDetailSubjektu.Controls.Add(Me.Label9)
        Me.tpgDetailSubjektu.Controls.Add(Me.txtDatNarozeni)
        Me.tpgDetailSubjektu.Controls.Add(Me.Label7)
        Me.tpgDetailSubjektu.Controls.Add(Me.txtRc)
        Me.tpgDetailSubjektu.Controls.Add(Me.Label6)
        Me.tpgDetailSubjektu.Controls.Add(Me.txtIco)
        Me.tpgDetailSubjektu.Controls.Add(Me.Label1)
        Me.tpgDetailSubjektu.Location = New System.Drawing.Point(4, 22)
        Me.tpgDetailSubjektu.Name = "tpgDetailSubjektu"
        Me.tpgDetailSubjektu.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgDetailSubjektu.Size = New System.Drawing.Size(847, 333)
        Me.tpgDetailSubjektu.TabIndex = 1
        Me.tpgDetailSubjektu.Text = "Detail subjektu v ISIR"
        Me.tpgDetailSubjektu.UseVisualStyleBackColor = True
        '
        'linkUrl
        '
        Me.linkUrl.AutoSize = True
        Me.linkUrl.Location = New System.Drawing.Point(383, 279)
        Me.linkUrl.Name = "linkUrl"
        Me.linkUrl.Size = New System.Drawing.Size(239, 13)
        Me.linkUrl.TabIndex = 2
        Me.linkUrl.TabStop = True
        Me.linkUrl.Text = "Otevřít detail insolvenčního řízení na webu ISIR"
        '
        'txtTitulPred
        '
        Me.txtTitulPred.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtTitulPred.Location = New System.Drawing.Point(50, 17)
        Me.txtTitulPred.Name = "txtTitulPred"
        Me.txtTitulPred.ReadOnly = True
        Me.txtTitulPred.Size = New System.Drawing.Size(98, 20)
        Me.txtTitulPred.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Titul:"
        '
        'txtTitulZa
        '
        Me.txtTitulZa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtTitulZa.Location = New System.Drawing.Point(773, 17)
        Me.txtTitulZa.Name = "txtTitulZa"
        Me.txtTitulZa.ReadOnly = True
        Me.txtTitulZa.Size = New System.Drawing.Size(66, 20)
        Me.txtTitulZa.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(723, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Titul za:"
        '
        'txtJmeno
        '
        Me.txtJmeno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtJmeno.Location = New System.Drawing.Point(604, 17)
        Me.txtJmeno.Name = "txtJmeno"
        Me.txtJmeno.ReadOnly = True
        Me.txtJmeno.Size = New System.Drawing.Size(113, 20)
        Me.txtJmeno.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(557, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Jméno:"
        '
        'txtNazev
        '
        Me.txtNazev.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNazev.Location = New System.Drawing.Point(248, 17)
        Me.txtNazev.Name = "txtNazev"
        Me.txtNazev.ReadOnly = True
        Me.txtNazev.Size = New System.Drawing.Size(303, 20)
        Me.txtNazev.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(154, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Název/Příjmení:"
        '
        'txtCasSynchronizace
        '
        Me.txtCasSynchronizace.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtCasSynchronizace.Location = New System.Drawing.Point(109, 307)
        Me.txtCasSynchronizace.Name = "txtCasSynchronizace"
        Me.txtCasSynchronizace.ReadOnly = True
        Me.txtCasSynchronizace.Size = New System.Drawing.Size(181, 20)
        Me.txtCasSynchronizace.TabIndex = 1
        Me.txtCasSynchronizace.Visible = False
        '
        'txtRocnik
        '
        Me.txtRocnik.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtRocnik.Location = New System.Drawing.Point(65, 207)
        Me.txtRocnik.Name = "txtRocnik"
        Me.txtRocnik.ReadOnly = True
        Me.txtRocnik.Size = New System.Drawing.Size(225, 20)
        Me.txtRocnik.TabIndex = 1
        '
        'txtDruhAdresy
        '
        Me.txtDruhAdresy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtDruhAdresy.Location = New System.Drawing.Point(86, 245)
        Me.txtDruhAdresy.Name = "txtDruhAdresy"
        Me.txtDruhAdresy.ReadOnly = True
        Me.txtDruhAdresy.Size = New System.Drawing.Size(204, 20)
        Me.txtDruhAdresy.TabIndex = 1
        '
        'txtVec
        '
        Me.txtVec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtVec.Location = New System.Drawing.Point(50, 171)
        Me.txtVec.Name = "txtVec"
        Me.txtVec.ReadOnly = True
        Me.txtVec.Size = New System.Drawing.Size(240, 20)
        Me.txtVec.TabIndex = 1
        '
        'txtOkres
        '
        Me.txtOkres.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtOkres.Location = New System.Drawing.Point(50, 125)
        Me.txtOkres.Name = "txtOkres"
        Me.txtOkres.ReadOnly = True
        Me.txtOkres.Size = New System.Drawing.Size(240, 20)
        Me.txtOkres.TabIndex = 1
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(13, 310)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(99, 13)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Čas synchronizace:"
        Me.Label22.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(13, 210)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(46, 13)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Ročník:"
        '
        'txtUlice
        '
        Me.txtUlice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtUlice.Location = New System.Drawing.Point(50, 89)
        Me.txtUlice.Name = "txtUlice"
        Me.txtUlice.ReadOnly = True
        Me.txtUlice.Size = New System.Drawing.Size(240, 20)
        Me.txtUlice.TabIndex = 1
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(13, 248)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(67, 13)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Druh adresy:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(13, 174)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(29, 13)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Věc:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(13, 128)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(38, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Okres:"
        '
        'txtCisloSenatu
        '
        Me.txtCisloSenatu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtCisloSenatu.Location = New System.Drawing.Point(773, 171)
        Me.txtCisloSenatu.Name = "txtCisloSenatu"
        Me.txtCisloSenatu.ReadOnly = True
        Me.txtCisloSenatu.Size = New System.Drawing.Size(66, 20)
        Me.txtCisloSenatu.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 92)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(34, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Ulice:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(736, 174)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(38, 13)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Senát:"
        '
        'txtPsc
        '
        Me.txtPsc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtPsc.Location = New System.Drawing.Point(773, 89)
        Me.txtPsc.Name = "txtPsc"
        Me.txtPsc.ReadOnly = True
        Me.txtPsc.Size = New System.Drawing.Size(66, 20)
        Me.txtPsc.TabIndex = 1
        '
        'txtRelevance
        '
        Me.txtRelevance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtRelevance.Location = New System.Drawing.Point(414, 307)
        Me.txtRelevance.Name = "txtRelevance"
        Me.txtRelevance.ReadOnly = True
        Me.txtRelevance.Size = New System.Drawing.Size(303, 20)
        Me.txtRelevance.TabIndex = 1
        Me.txtRelevance.Visible = False
        '
        'txtNazevOrganizace
        '
        Me.txtNazevOrganizace.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNazevOrganizace.Location = New System.Drawing.Point(371, 207)
        Me.txtNazevOrganizace.Name = "txtNazevOrganizace"
        Me.txtNazevOrganizace.ReadOnly = True
        Me.txtNazevOrganizace.Size = New System.Drawing.Size(346, 20)
        Me.txtNazevOrganizace.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(301, 310)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(107, 13)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Relevance výsledku:"
        Me.Label20.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(736, 92)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(31, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "PSČ:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(301, 210)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(64, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Organizace:"
        '
        'txtStavKonkursu
        '
        Me.txtStavKonkursu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtStavKonkursu.Location = New System.Drawing.Point(386, 245)
        Me.txtStavKonkursu.Name = "txtStavKonkursu"
        Me.txtStavKonkursu.ReadOnly = True
        Me.txtStavKonkursu.Size = New System.Drawing.Size(331, 20)
        Me.txtStavKonkursu.TabIndex = 1
        '
        'txtStat
        '
        Me.txtStat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtStat.Location = New System.Drawing.Point(355, 125)
        Me.txtStat.Name = "txtStat"
        Me.txtStat.ReadOnly = True
        Me.txtStat.Size = New System.Drawing.Size(362, 20)
        Me.txtStat.TabIndex = 1
        '
        'txtDruhVec
        '
        Me.txtDruhVec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtDruhVec.Location = New System.Drawing.Point(355, 171)
        Me.txtDruhVec.Name = "txtDruhVec"
        Me.txtDruhVec.ReadOnly = True
        Me.txtDruhVec.Size = New System.Drawing.Size(362, 20)
        Me.txtDruhVec.TabIndex = 1
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(301, 248)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(79, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Stav konkursu:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(301, 128)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Stát:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(301, 174)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(54, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Druh věc:"
        '
        'txtObec
        '
        Me.txtObec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtObec.Location = New System.Drawing.Point(355, 89)
        Me.txtObec.Name = "txtObec"
        Me.txtObec.ReadOnly = True
        Me.txtObec.Size = New System.Drawing.Size(362, 20)
        Me.txtObec.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(301, 92)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(36, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Obec:"
        '
        'txtDatNarozeni
        '
        Me.txtDatNarozeni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtDatNarozeni.Location = New System.Drawing.Point(355, 53)
        Me.txtDatNarozeni.Name = "txtDatNarozeni"
        Me.txtDatNarozeni.ReadOnly = True
        Me.txtDatNarozeni.Size = New System.Drawing.Size(100, 20)
        Me.txtDatNarozeni.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(301, 56)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Dat.nar.:"
        '
        'txtRc
        '
        Me.txtRc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtRc.Location = New System.Drawing.Point(190, 53)
        Me.txtRc.Name = "txtRc"
        Me.txtRc.ReadOnly = True
        Me.txtRc.Size = New System.Drawing.Size(100, 20)
        Me.txtRc.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(156, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(25, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "RČ:"
        '
        'txtIco
        '
        Me.txtIco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtIco.Location = New System.Drawing.Point(50, 53)
        Me.txtIco.Name = "txtIco"
        Me.txtIco.ReadOnly = True
        Me.txtIco.Size = New System.Drawing.Size(100, 20)
        Me.txtIco.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "IČO:"
        '
        'lblInfoNalezeno
        '
        Me.lblInfoNalezeno.AutoSize = True
        Me.lblInfoNalezeno.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblInfoNalezeno.ForeColor = System.Drawing.Color.Green
        Me.lblInfoNalezeno.Location = New System.Drawing.Point(12, 366)
        Me.lblInfoNalezeno.Name = "lblInfoNalezeno"
        Me.lblInfoNalezeno.Size = New System.Drawing.Size(539, 20)
        Me.lblInfoNalezeno.TabIndex = 2
        Me.lblInfoNalezeno.Text = "Pro hledaný subjekt nebyl nalezen záznam v Insolvenčním rejstříku"
        '
        'btnDetailWww
        '
        Me.btnDetailWww.Enabled = False
        Me.btnDetailWww.Location = New System.Drawing.Point(566, 366)
        Me.btnDetailWww.Name = "btnDetailWww"
        Me.btnDetailWww.Size = New System.Drawing.Size(172, 23)
        Me.btnDetailWww.TabIndex = 3
        Me.btnDetailWww.Text = "Vyhledání detailu na webu..."
        Me.btnDetailWww.UseVisualStyleBackColor = True
        '
        'FrmStavSubjektuISIR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnZavrit
        Me.ClientSize = New System.Drawing.Size(857, 395)
        Me.Controls.Add(Me.btnDetailWww)
        Me.Controls.Add(Me.tbcStavIsir)
        Me.Controls.Add(Me.lblInfoNalezeno)
        Me.Controls.Add(Me.btnZavrit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmStavSubjektuISIR"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Stav subjektu v Insolvenčním rejstříku"
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbcStavIsir.ResumeLayout(False)
        Me.tpgNalezeneSubjekty.ResumeLayout(False)
        Me.tpgNalezeneSubjekty.PerformLayout()
        Me.tpgDetailSubjektu.ResumeLayout(False)
        Me.tpgDetailSubjektu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents btnZavrit As System.Windows.Forms.Button
    Friend WithEvents dgvData As System.Windows.Forms.DataGridView
    Friend WithEvents tbcStavIsir As System.Windows.Forms.TabControl
    Friend WithEvents tpgNalezeneSubjekty As System.Windows.Forms.TabPage
    Friend WithEvents tpgDetailSubjektu As System.Windows.Forms.TabPage
    Friend WithEvents txtTitulPred As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTitulZa As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtJmeno As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNazev As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtOkres As System.Windows.Forms.TextBox
    Friend WithEvents txtUlice As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtPsc As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtStat As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtObec As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDatNarozeni As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtRc As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtIco As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblInfoNalezeno As System.Windows.Forms.Label
    Friend WithEvents txtCasSynchronizace As System.Windows.Forms.TextBox
    Friend WithEvents txtRocnik As System.Windows.Forms.TextBox
    Friend WithEvents txtDruhAdresy As System.Windows.Forms.TextBox
    Friend WithEvents txtVec As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtCisloSenatu As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtRelevance As System.Windows.Forms.TextBox
    Friend WithEvents txtNazevOrganizace As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtStavKonkursu As System.Windows.Forms.TextBox
    Friend WithEvents txtDruhVec As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btnDetailWww As System.Windows.Forms.Button
    Friend WithEvents linkUrl As System.Windows.Forms.LinkLabel

End Class
