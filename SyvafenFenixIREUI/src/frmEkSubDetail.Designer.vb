<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEkSubDetail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEkSubDetail))
        Me.btnClose = New System.Windows.Forms.Button
        Me.tbcEksub = New System.Windows.Forms.TabControl
        Me.tpgEksubDalsi = New System.Windows.Forms.TabPage
        Me.txtPoznamka = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtDoplNazev = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtWww = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtFax = New System.Windows.Forms.TextBox
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtIDDS = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtTelefon = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.tpgEksubAdresy = New System.Windows.Forms.TabPage
        Me.dgvAdresy = New System.Windows.Forms.DataGridView
        Me.tpgEksubBankUcty = New System.Windows.Forms.TabPage
        Me.dgvBankSpojeni = New System.Windows.Forms.DataGridView
        Me.tpgEksubKontOsoby = New System.Windows.Forms.TabPage
        Me.dgvKontOsoby = New System.Windows.Forms.DataGridView
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtId = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtIc = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDic = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtTypOs = New System.Windows.Forms.TextBox
        Me.txtPlatce = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtNazev = New System.Windows.Forms.TextBox
        Me.btnOveritCrpDph = New System.Windows.Forms.Button
        Me.btnOveritISIR = New System.Windows.Forms.Button
        Me.txtStavIsirOd = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtStavIsir = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.grbCara = New System.Windows.Forms.GroupBox
        Me.tbcEksub.SuspendLayout()
        Me.tpgEksubDalsi.SuspendLayout()
        Me.tpgEksubAdresy.SuspendLayout()
        CType(Me.dgvAdresy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgEksubBankUcty.SuspendLayout()
        CType(Me.dgvBankSpojeni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgEksubKontOsoby.SuspendLayout()
        CType(Me.dgvKontOsoby, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(635, 393)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(123, 25)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Zavřít"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'tbcEksub
        '
        Me.tbcEksub.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbcEksub.Controls.Add(Me.tpgEksubDalsi)
        Me.tbcEksub.Controls.Add(Me.tpgEksubAdresy)
        Me.tbcEksub.Controls.Add(Me.tpgEksubBankUcty)
        Me.tbcEksub.Controls.Add(Me.tpgEksubKontOsoby)
        Me.tbcEksub.ItemSize = New System.Drawing.Size(120, 23)
        Me.tbcEksub.Location = New System.Drawing.Point(12, 110)
        Me.tbcEksub.Name = "tbcEksub"
        Me.tbcEksub.SelectedIndex = 0
        Me.tbcEksub.Size = New System.Drawing.Size(746, 273)
        Me.tbcEksub.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tbcEksub.TabIndex = 1
        '
        'tpgEksubDalsi
        '
        Me.tpgEksubDalsi.Controls.Add(Me.txtPoznamka)
        Me.tpgEksubDalsi.Controls.Add(Me.Label12)
        Me.tpgEksubDalsi.Controls.Add(Me.txtDoplNazev)
        Me.tpgEksubDalsi.Controls.Add(Me.Label7)
        Me.tpgEksubDalsi.Controls.Add(Me.txtWww)
        Me.tpgEksubDalsi.Controls.Add(Me.Label11)
        Me.tpgEksubDalsi.Controls.Add(Me.txtFax)
        Me.tpgEksubDalsi.Controls.Add(Me.txtEmail)
        Me.tpgEksubDalsi.Controls.Add(Me.Label9)
        Me.tpgEksubDalsi.Controls.Add(Me.Label10)
        Me.tpgEksubDalsi.Controls.Add(Me.txtIDDS)
        Me.tpgEksubDalsi.Controls.Add(Me.Label13)
        Me.tpgEksubDalsi.Controls.Add(Me.txtTelefon)
        Me.tpgEksubDalsi.Controls.Add(Me.Label8)
        Me.tpgEksubDalsi.Location = New System.Drawing.Point(4, 27)
        Me.tpgEksubDalsi.Name = "tpgEksubDalsi"
        Me.tpgEksubDalsi.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgEksubDalsi.Size = New System.Drawing.Size(738, 242)
        Me.tpgEksubDalsi.TabIndex = 0
        Me.tpgEksubDalsi.Text = "Další údaje"
        Me.tpgEksubDalsi.UseVisualStyleBackColor = True
        '
        'txtPoznamka
        '
        Me.txtPoznamka.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPoznamka.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtPoznamka.Location = New System.Drawing.Point(81, 80)
        Me.txtPoznamka.Name = "txtPoznamka"
        Me.txtPoznamka.ReadOnly = True
        Me.txtPoznamka.Size = New System.Drawing.Size(649, 20)
        Me.txtPoznamka.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(16, 83)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Poznámka:"
        '
        'txtDoplNazev
        '
        Me.txtDoplNazev.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDoplNazev.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtDoplNazev.Location = New System.Drawing.Point(82, 16)
        Me.txtDoplNazev.Name = "txtDoplNazev"
        Me.txtDoplNazev.ReadOnly = True
        Me.txtDoplNazev.Size = New System.Drawing.Size(648, 20)
        Me.txtDoplNazev.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Dopl. název:"
        '
        'txtWww
        '
        Me.txtWww.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWww.Location = New System.Drawing.Point(534, 48)
        Me.txtWww.Name = "txtWww"
        Me.txtWww.ReadOnly = True
        Me.txtWww.Size = New System.Drawing.Size(196, 20)
        Me.txtWww.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(499, 51)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(37, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Www:"
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(210, 48)
        Me.txtFax.Name = "txtFax"
        Me.txtFax.ReadOnly = True
        Me.txtFax.Size = New System.Drawing.Size(89, 20)
        Me.txtFax.TabIndex = 3
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(348, 48)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.ReadOnly = True
        Me.txtEmail.Size = New System.Drawing.Size(145, 20)
        Me.txtEmail.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(177, 51)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(27, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Fax:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(305, 51)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "E-mail:"
        '
        'txtIDDS
        '
        Me.txtIDDS.Location = New System.Drawing.Point(81, 113)
        Me.txtIDDS.Name = "txtIDDS"
        Me.txtIDDS.ReadOnly = True
        Me.txtIDDS.Size = New System.Drawing.Size(90, 20)
        Me.txtIDDS.TabIndex = 3
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(7, 116)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(68, 13)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "Datová sch.:"
        '
        'txtTelefon
        '
        Me.txtTelefon.Location = New System.Drawing.Point(82, 48)
        Me.txtTelefon.Name = "txtTelefon"
        Me.txtTelefon.ReadOnly = True
        Me.txtTelefon.Size = New System.Drawing.Size(89, 20)
        Me.txtTelefon.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(30, 51)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Telefon:"
        '
        'tpgEksubAdresy
        '
        Me.tpgEksubAdresy.Controls.Add(Me.dgvAdresy)
        Me.tpgEksubAdresy.Location = New System.Drawing.Point(4, 27)
        Me.tpgEksubAdresy.Name = "tpgEksubAdresy"
        Me.tpgEksubAdresy.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgEksubAdresy.Size = New System.Drawing.Size(738, 242)
        Me.tpgEksubAdresy.TabIndex = 1
        Me.tpgEksubAdresy.Text = "Adresy"
        Me.tpgEksubAdresy.UseVisualStyleBackColor = True
        '
        'dgvAdresy
        '
        Me.dgvAdresy.AllowUserToAddRows = False
        Me.dgvAdresy.AllowUserToDeleteRows = False
        Me.dgvAdresy.AllowUserToResizeRows = False
        Me.dgvAdresy.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvAdresy.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAdresy.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvAdresy.Location = New System.Drawing.Point(6, 23)
        Me.dgvAdresy.Name = "dgvAdresy"
        Me.dgvAdresy.RowHeadersVisible = False
        Me.dgvAdresy.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAdresy.Size = New System.Drawing.Size(724, 213)
        Me.dgvAdresy.TabIndex = 0
        '
        'tpgEksubBankUcty
        '
        Me.tpgEksubBankUcty.Controls.Add(Me.dgvBankSpojeni)
        Me.tpgEksubBankUcty.Location = New System.Drawing.Point(4, 27)
        Me.tpgEksubBankUcty.Name = "tpgEksubBankUcty"
        Me.tpgEksubBankUcty.Size = New System.Drawing.Size(738, 242)
        Me.tpgEksubBankUcty.TabIndex = 2
        Me.tpgEksubBankUcty.Text = "Bankovní spojení"
        Me.tpgEksubBankUcty.UseVisualStyleBackColor = True
        '
        'dgvBankSpojeni
        '
        Me.dgvBankSpojeni.AllowUserToAddRows = False
        Me.dgvBankSpojeni.AllowUserToDeleteRows = False
        Me.dgvBankSpojeni.AllowUserToResizeRows = False
        Me.dgvBankSpojeni.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvBankSpojeni.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBankSpojeni.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvBankSpojeni.Location = New System.Drawing.Point(6, 23)
        Me.dgvBankSpojeni.Name = "dgvBankSpojeni"
        Me.dgvBankSpojeni.RowHeadersVisible = False
        Me.dgvBankSpojeni.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBankSpojeni.Size = New System.Drawing.Size(724, 213)
        Me.dgvBankSpojeni.TabIndex = 1
        '
        'tpgEksubKontOsoby
        '
        Me.tpgEksubKontOsoby.Controls.Add(Me.dgvKontOsoby)
        Me.tpgEksubKontOsoby.Location = New System.Drawing.Point(4, 27)
        Me.tpgEksubKontOsoby.Name = "tpgEksubKontOsoby"
        Me.tpgEksubKontOsoby.Size = New System.Drawing.Size(738, 242)
        Me.tpgEksubKontOsoby.TabIndex = 3
        Me.tpgEksubKontOsoby.Text = "Kontaktní osoby"
        Me.tpgEksubKontOsoby.UseVisualStyleBackColor = True
        '
        'dgvKontOsoby
        '
        Me.dgvKontOsoby.AllowUserToAddRows = False
        Me.dgvKontOsoby.AllowUserToDeleteRows = False
        Me.dgvKontOsoby.AllowUserToResizeRows = False
        Me.dgvKontOsoby.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvKontOsoby.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvKontOsoby.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvKontOsoby.Location = New System.Drawing.Point(6, 23)
        Me.dgvKontOsoby.Name = "dgvKontOsoby"
        Me.dgvKontOsoby.RowHeadersVisible = False
        Me.dgvKontOsoby.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKontOsoby.Size = New System.Drawing.Size(724, 213)
        Me.dgvKontOsoby.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(56, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(21, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "ID:"
        '
        'txtId
        '
        Me.txtId.Location = New System.Drawing.Point(83, 39)
        Me.txtId.Name = "txtId"
        Me.txtId.ReadOnly = True
        Me.txtId.Size = New System.Drawing.Size(70, 20)
        Me.txtId.TabIndex = 3
        Me.txtId.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(162, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(28, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "IČO:"
        '
        'txtIc
        '
        Me.txtIc.Location = New System.Drawing.Point(196, 39)
        Me.txtIc.Name = "txtIc"
        Me.txtIc.ReadOnly = True
        Me.txtIc.Size = New System.Drawing.Size(100, 20)
        Me.txtIc.TabIndex = 3
        Me.txtIc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(310, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "DIČ:"
        '
        'txtDic
        '
        Me.txtDic.Location = New System.Drawing.Point(344, 39)
        Me.txtDic.Name = "txtDic"
        Me.txtDic.ReadOnly = True
        Me.txtDic.Size = New System.Drawing.Size(100, 20)
        Me.txtDic.TabIndex = 3
        Me.txtDic.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(461, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Typ osoby:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(628, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Plátce DPH:"
        '
        'txtTypOs
        '
        Me.txtTypOs.Location = New System.Drawing.Point(526, 39)
        Me.txtTypOs.Name = "txtTypOs"
        Me.txtTypOs.ReadOnly = True
        Me.txtTypOs.Size = New System.Drawing.Size(87, 20)
        Me.txtTypOs.TabIndex = 3
        Me.txtTypOs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPlatce
        '
        Me.txtPlatce.Location = New System.Drawing.Point(700, 39)
        Me.txtPlatce.Name = "txtPlatce"
        Me.txtPlatce.ReadOnly = True
        Me.txtPlatce.Size = New System.Drawing.Size(58, 20)
        Me.txtPlatce.TabIndex = 3
        Me.txtPlatce.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(36, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Název:"
        '
        'txtNazev
        '
        Me.txtNazev.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNazev.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNazev.Location = New System.Drawing.Point(83, 12)
        Me.txtNazev.Name = "txtNazev"
        Me.txtNazev.ReadOnly = True
        Me.txtNazev.Size = New System.Drawing.Size(675, 21)
        Me.txtNazev.TabIndex = 3
        '
        'btnOveritCrpDph
        '
        Me.btnOveritCrpDph.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOveritCrpDph.Location = New System.Drawing.Point(506, 393)
        Me.btnOveritCrpDph.Name = "btnOveritCrpDph"
        Me.btnOveritCrpDph.Size = New System.Drawing.Size(123, 25)
        Me.btnOveritCrpDph.TabIndex = 14
        Me.btnOveritCrpDph.Text = "Ověřit plátce DPH ..."
        Me.btnOveritCrpDph.UseVisualStyleBackColor = True
        '
        'btnOveritISIR
        '
        Me.btnOveritISIR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOveritISIR.Location = New System.Drawing.Point(377, 393)
        Me.btnOveritISIR.Name = "btnOveritISIR"
        Me.btnOveritISIR.Size = New System.Drawing.Size(123, 25)
        Me.btnOveritISIR.TabIndex = 13
        Me.btnOveritISIR.Text = "Ověřit v ISIR ..."
        Me.btnOveritISIR.UseVisualStyleBackColor = True
        '
        'txtStavIsirOd
        '
        Me.txtStavIsirOd.Location = New System.Drawing.Point(344, 65)
        Me.txtStavIsirOd.Name = "txtStavIsirOd"
        Me.txtStavIsirOd.ReadOnly = True
        Me.txtStavIsirOd.Size = New System.Drawing.Size(100, 20)
        Me.txtStavIsirOd.TabIndex = 20
        Me.txtStavIsirOd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(286, 68)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(52, 13)
        Me.Label14.TabIndex = 19
        Me.Label14.Text = "Ověřeno:"
        '
        'txtStavIsir
        '
        Me.txtStavIsir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtStavIsir.Location = New System.Drawing.Point(83, 65)
        Me.txtStavIsir.Name = "txtStavIsir"
        Me.txtStavIsir.ReadOnly = True
        Me.txtStavIsir.Size = New System.Drawing.Size(178, 20)
        Me.txtStavIsir.TabIndex = 21
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(12, 68)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(65, 13)
        Me.Label15.TabIndex = 18
        Me.Label15.Text = "Stav v ISIR:"
        '
        'grbCara
        '
        Me.grbCara.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbCara.Location = New System.Drawing.Point(6, 96)
        Me.grbCara.Name = "grbCara"
        Me.grbCara.Size = New System.Drawing.Size(760, 4)
        Me.grbCara.TabIndex = 22
        Me.grbCara.TabStop = False
        '
        'FrmEkSubDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(770, 430)
        Me.Controls.Add(Me.grbCara)
        Me.Controls.Add(Me.txtStavIsirOd)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtStavIsir)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.btnOveritCrpDph)
        Me.Controls.Add(Me.btnOveritISIR)
        Me.Controls.Add(Me.txtPlatce)
        Me.Controls.Add(Me.txtTypOs)
        Me.Controls.Add(Me.txtDic)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtIc)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtNazev)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtId)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbcEksub)
        Me.Controls.Add(Me.btnClose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(786, 380)
        Me.Name = "FrmEkSubDetail"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Ekonomický subjekt - "
        Me.tbcEksub.ResumeLayout(False)
        Me.tpgEksubDalsi.ResumeLayout(False)
        Me.tpgEksubDalsi.PerformLayout()
        Me.tpgEksubAdresy.ResumeLayout(False)
        CType(Me.dgvAdresy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgEksubBankUcty.ResumeLayout(False)
        CType(Me.dgvBankSpojeni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgEksubKontOsoby.ResumeLayout(False)
        CType(Me.dgvKontOsoby, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents tbcEksub As System.Windows.Forms.TabControl
    Friend WithEvents tpgEksubDalsi As System.Windows.Forms.TabPage
    Friend WithEvents tpgEksubAdresy As System.Windows.Forms.TabPage
    Friend WithEvents dgvAdresy As System.Windows.Forms.DataGridView
    Friend WithEvents tpgEksubBankUcty As System.Windows.Forms.TabPage
    Friend WithEvents dgvBankSpojeni As System.Windows.Forms.DataGridView
    Friend WithEvents tpgEksubKontOsoby As System.Windows.Forms.TabPage
    Friend WithEvents dgvKontOsoby As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtId As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtIc As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDic As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTypOs As System.Windows.Forms.TextBox
    Friend WithEvents txtPlatce As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtNazev As System.Windows.Forms.TextBox
    Friend WithEvents txtPoznamka As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtDoplNazev As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtWww As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtIDDS As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtTelefon As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnOveritCrpDph As System.Windows.Forms.Button
    Friend WithEvents btnOveritISIR As System.Windows.Forms.Button
    Friend WithEvents txtStavIsirOd As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtStavIsir As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents grbCara As System.Windows.Forms.GroupBox
End Class
