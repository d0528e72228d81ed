Imports Syvafen.Fenix.SpolecneKlient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form ve výchozím nastavení přepisuje metodu Dispose a čistí po sobě seznam komponent.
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

    'Vyžaduje je Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Poznámka: Následující procedura je vyžadována pro Windows Form Designer
    'Lze upravit pomocí Windows Form Designer.  
    'Pomocí editoru kódu neupravujte.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnEcho = New System.Windows.Forms.Button()
        Me.txtGconnect = New System.Windows.Forms.TextBox()
        Me.txtAppName = New System.Windows.Forms.TextBox()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnInitialize = New System.Windows.Forms.Button()
        Me.btnZalozitPRK_PO_VZ = New System.Windows.Forms.Button()
        Me.txtPRK_PO_VZ = New System.Windows.Forms.TextBox()
        Me.btnZobrazNastaveni = New System.Windows.Forms.Button()
        Me.btnPRK_Pred_VN = New System.Windows.Forms.Button()
        Me.btnPRK_Pred_VZ = New System.Windows.Forms.Button()
        Me.btnOdeslatDoklad = New System.Windows.Forms.Button()
        Me.btnDejStavDokladu = New System.Windows.Forms.Button()
        Me.btnUhradDoklad = New System.Windows.Forms.Button()
        Me.txtPRK_Pred_VN = New System.Windows.Forms.TextBox()
        Me.txtPRK_Pred_VZ = New System.Windows.Forms.TextBox()
        Me.btnPridatPrilohu = New System.Windows.Forms.Button()
        Me.txtEid = New System.Windows.Forms.TextBox()
        Me.dtpDatumUhrady = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPrilohaId = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnZobrazNastaveniJad = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnZrusitUhradu = New System.Windows.Forms.Button()
        Me.btnZalozitPRK_PO_VN = New System.Windows.Forms.Button()
        Me.txtPRK_PO_VN = New System.Windows.Forms.TextBox()
        Me.btnZobrazPrubeh = New System.Windows.Forms.Button()
        Me.btnSchovejPrubeh = New System.Windows.Forms.Button()
        Me.lblIcoMajitele = New System.Windows.Forms.Label()
        Me.txtIcoMajitele = New System.Windows.Forms.TextBox()
        Me.lblInitialize = New System.Windows.Forms.Label()
        Me.lstIcoMajitele = New System.Windows.Forms.ListBox()
        Me.bntIcoMajitele = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnEcho
        '
        Me.btnEcho.Location = New System.Drawing.Point(627, 110)
        Me.btnEcho.Margin = New System.Windows.Forms.Padding(4)
        Me.btnEcho.Name = "btnEcho"
        Me.btnEcho.Size = New System.Drawing.Size(100, 28)
        Me.btnEcho.TabIndex = 0
        Me.btnEcho.Text = "&Echo"
        Me.btnEcho.UseVisualStyleBackColor = True
        '
        'txtGconnect
        '
        Me.txtGconnect.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGconnect.Location = New System.Drawing.Point(16, 32)
        Me.txtGconnect.Margin = New System.Windows.Forms.Padding(4)
        Me.txtGconnect.Multiline = True
        Me.txtGconnect.Name = "txtGconnect"
        Me.txtGconnect.Size = New System.Drawing.Size(892, 57)
        Me.txtGconnect.TabIndex = 1
        Me.txtGconnect.Text = "ODBC;DSN=Fenix_SQLFDemoDev2018;UID=fenix;PWD=<password>;APP=Visual Basic;WSID=203.0.1" &
    "13.14\DEVELOPER2018;DATABASE=DemoDb;Network=DBMSSOCN;AutoTranslate=No;QuotedId=" &
    "No;AnsiNPW=No"
        '
        'txtAppName
        '
        Me.txtAppName.Location = New System.Drawing.Point(16, 113)
        Me.txtAppName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtAppName.Name = "txtAppName"
        Me.txtAppName.Size = New System.Drawing.Size(132, 22)
        Me.txtAppName.TabIndex = 2
        Me.txtAppName.Text = "KDF"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(207, 113)
        Me.txtUserName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(132, 22)
        Me.txtUserName.TabIndex = 3
        Me.txtUserName.Text = "Jan.Novak"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 9)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "GConnect"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 94)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Aplikace"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(203, 94)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Uživatel"
        '
        'btnInitialize
        '
        Me.btnInitialize.Location = New System.Drawing.Point(367, 111)
        Me.btnInitialize.Margin = New System.Windows.Forms.Padding(4)
        Me.btnInitialize.Name = "btnInitialize"
        Me.btnInitialize.Size = New System.Drawing.Size(240, 28)
        Me.btnInitialize.TabIndex = 5
        Me.btnInitialize.Text = "&Inicializovat knihovnu"
        Me.btnInitialize.UseVisualStyleBackColor = True
        '
        'btnZalozitPRK_PO_VZ
        '
        Me.btnZalozitPRK_PO_VZ.Location = New System.Drawing.Point(16, 169)
        Me.btnZalozitPRK_PO_VZ.Margin = New System.Windows.Forms.Padding(4)
        Me.btnZalozitPRK_PO_VZ.Name = "btnZalozitPRK_PO_VZ"
        Me.btnZalozitPRK_PO_VZ.Size = New System.Drawing.Size(324, 28)
        Me.btnZalozitPRK_PO_VZ.TabIndex = 6
        Me.btnZalozitPRK_PO_VZ.Text = "Založit doklad PRK_PO_VZ (FD)"
        Me.btnZalozitPRK_PO_VZ.UseVisualStyleBackColor = True
        '
        'txtPRK_PO_VZ
        '
        Me.txtPRK_PO_VZ.Location = New System.Drawing.Point(367, 171)
        Me.txtPRK_PO_VZ.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPRK_PO_VZ.Name = "txtPRK_PO_VZ"
        Me.txtPRK_PO_VZ.Size = New System.Drawing.Size(132, 22)
        Me.txtPRK_PO_VZ.TabIndex = 7
        Me.txtPRK_PO_VZ.Text = "2040"
        Me.txtPRK_PO_VZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnZobrazNastaveni
        '
        Me.btnZobrazNastaveni.Location = New System.Drawing.Point(749, 111)
        Me.btnZobrazNastaveni.Margin = New System.Windows.Forms.Padding(4)
        Me.btnZobrazNastaveni.Name = "btnZobrazNastaveni"
        Me.btnZobrazNastaveni.Size = New System.Drawing.Size(163, 28)
        Me.btnZobrazNastaveni.TabIndex = 8
        Me.btnZobrazNastaveni.Text = "Zobraz nastavení ..."
        Me.btnZobrazNastaveni.UseVisualStyleBackColor = True
        '
        'btnPRK_Pred_VN
        '
        Me.btnPRK_Pred_VN.Location = New System.Drawing.Point(16, 219)
        Me.btnPRK_Pred_VN.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPRK_Pred_VN.Name = "btnPRK_Pred_VN"
        Me.btnPRK_Pred_VN.Size = New System.Drawing.Size(324, 28)
        Me.btnPRK_Pred_VN.TabIndex = 9
        Me.btnPRK_Pred_VN.Text = "Založit doklad PRK_Pred_VN (FV) - old"
        Me.btnPRK_Pred_VN.UseVisualStyleBackColor = True
        '
        'btnPRK_Pred_VZ
        '
        Me.btnPRK_Pred_VZ.Location = New System.Drawing.Point(16, 335)
        Me.btnPRK_Pred_VZ.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPRK_Pred_VZ.Name = "btnPRK_Pred_VZ"
        Me.btnPRK_Pred_VZ.Size = New System.Drawing.Size(324, 28)
        Me.btnPRK_Pred_VZ.TabIndex = 10
        Me.btnPRK_Pred_VZ.Text = "Založit doklad PRK_Pred_VZ (Obj)"
        Me.btnPRK_Pred_VZ.UseVisualStyleBackColor = True
        '
        'btnOdeslatDoklad
        '
        Me.btnOdeslatDoklad.Location = New System.Drawing.Point(16, 393)
        Me.btnOdeslatDoklad.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOdeslatDoklad.Name = "btnOdeslatDoklad"
        Me.btnOdeslatDoklad.Size = New System.Drawing.Size(249, 28)
        Me.btnOdeslatDoklad.TabIndex = 11
        Me.btnOdeslatDoklad.Text = "Odeslat doklad ke schválení"
        Me.btnOdeslatDoklad.UseVisualStyleBackColor = True
        '
        'btnDejStavDokladu
        '
        Me.btnDejStavDokladu.Location = New System.Drawing.Point(301, 393)
        Me.btnDejStavDokladu.Margin = New System.Windows.Forms.Padding(4)
        Me.btnDejStavDokladu.Name = "btnDejStavDokladu"
        Me.btnDejStavDokladu.Size = New System.Drawing.Size(249, 28)
        Me.btnDejStavDokladu.TabIndex = 12
        Me.btnDejStavDokladu.Text = "Dej stav dokladu"
        Me.btnDejStavDokladu.UseVisualStyleBackColor = True
        '
        'btnUhradDoklad
        '
        Me.btnUhradDoklad.Location = New System.Drawing.Point(16, 443)
        Me.btnUhradDoklad.Margin = New System.Windows.Forms.Padding(4)
        Me.btnUhradDoklad.Name = "btnUhradDoklad"
        Me.btnUhradDoklad.Size = New System.Drawing.Size(249, 28)
        Me.btnUhradDoklad.TabIndex = 13
        Me.btnUhradDoklad.Text = "Uhraď doklad"
        Me.btnUhradDoklad.UseVisualStyleBackColor = True
        '
        'txtPRK_Pred_VN
        '
        Me.txtPRK_Pred_VN.Location = New System.Drawing.Point(367, 219)
        Me.txtPRK_Pred_VN.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPRK_Pred_VN.Name = "txtPRK_Pred_VN"
        Me.txtPRK_Pred_VN.Size = New System.Drawing.Size(132, 22)
        Me.txtPRK_Pred_VN.TabIndex = 7
        Me.txtPRK_Pred_VN.Text = "794"
        Me.txtPRK_Pred_VN.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPRK_Pred_VZ
        '
        Me.txtPRK_Pred_VZ.Location = New System.Drawing.Point(367, 335)
        Me.txtPRK_Pred_VZ.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPRK_Pred_VZ.Name = "txtPRK_Pred_VZ"
        Me.txtPRK_Pred_VZ.Size = New System.Drawing.Size(132, 22)
        Me.txtPRK_Pred_VZ.TabIndex = 7
        Me.txtPRK_Pred_VZ.Text = "309"
        Me.txtPRK_Pred_VZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnPridatPrilohu
        '
        Me.btnPridatPrilohu.Location = New System.Drawing.Point(13, 501)
        Me.btnPridatPrilohu.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPridatPrilohu.Name = "btnPridatPrilohu"
        Me.btnPridatPrilohu.Size = New System.Drawing.Size(249, 28)
        Me.btnPridatPrilohu.TabIndex = 13
        Me.btnPridatPrilohu.Text = "Přidat/aktualizovat přílohu"
        Me.btnPridatPrilohu.UseVisualStyleBackColor = True
        '
        'txtEid
        '
        Me.txtEid.Location = New System.Drawing.Point(612, 398)
        Me.txtEid.Margin = New System.Windows.Forms.Padding(4)
        Me.txtEid.Name = "txtEid"
        Me.txtEid.Size = New System.Drawing.Size(132, 22)
        Me.txtEid.TabIndex = 14
        Me.txtEid.Text = "KDD820"
        Me.txtEid.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dtpDatumUhrady
        '
        Me.dtpDatumUhrady.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDatumUhrady.Location = New System.Drawing.Point(412, 447)
        Me.dtpDatumUhrady.Margin = New System.Windows.Forms.Padding(4)
        Me.dtpDatumUhrady.Name = "dtpDatumUhrady"
        Me.dtpDatumUhrady.Size = New System.Drawing.Size(137, 22)
        Me.dtpDatumUhrady.TabIndex = 15
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(567, 401)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 16)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "EID:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(303, 449)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(94, 16)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Datum úhrady:"
        '
        'txtPrilohaId
        '
        Me.txtPrilohaId.Location = New System.Drawing.Point(431, 503)
        Me.txtPrilohaId.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPrilohaId.Name = "txtPrilohaId"
        Me.txtPrilohaId.Size = New System.Drawing.Size(119, 22)
        Me.txtPrilohaId.TabIndex = 14
        Me.txtPrilohaId.Text = "1"
        Me.txtPrilohaId.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(292, 507)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(119, 16)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "ID souboru přílohy:"
        '
        'btnZobrazNastaveniJad
        '
        Me.btnZobrazNastaveniJad.Location = New System.Drawing.Point(624, 167)
        Me.btnZobrazNastaveniJad.Margin = New System.Windows.Forms.Padding(4)
        Me.btnZobrazNastaveniJad.Name = "btnZobrazNastaveniJad"
        Me.btnZobrazNastaveniJad.Size = New System.Drawing.Size(285, 28)
        Me.btnZobrazNastaveniJad.TabIndex = 17
        Me.btnZobrazNastaveniJad.Text = "Zobraz nastavení pro JAD"
        Me.btnZobrazNastaveniJad.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(0, 0)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 28)
        Me.Button1.TabIndex = 18
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnZrusitUhradu
        '
        Me.btnZrusitUhradu.Location = New System.Drawing.Point(571, 447)
        Me.btnZrusitUhradu.Margin = New System.Windows.Forms.Padding(4)
        Me.btnZrusitUhradu.Name = "btnZrusitUhradu"
        Me.btnZrusitUhradu.Size = New System.Drawing.Size(175, 25)
        Me.btnZrusitUhradu.TabIndex = 19
        Me.btnZrusitUhradu.Text = "Zruš datum úhrady"
        Me.btnZrusitUhradu.UseVisualStyleBackColor = True
        '
        'btnZalozitPRK_PO_VN
        '
        Me.btnZalozitPRK_PO_VN.Location = New System.Drawing.Point(16, 266)
        Me.btnZalozitPRK_PO_VN.Margin = New System.Windows.Forms.Padding(4)
        Me.btnZalozitPRK_PO_VN.Name = "btnZalozitPRK_PO_VN"
        Me.btnZalozitPRK_PO_VN.Size = New System.Drawing.Size(324, 28)
        Me.btnZalozitPRK_PO_VN.TabIndex = 20
        Me.btnZalozitPRK_PO_VN.Text = "Založit doklad PRK_PO_VN (FV)"
        Me.btnZalozitPRK_PO_VN.UseVisualStyleBackColor = True
        '
        'txtPRK_PO_VN
        '
        Me.txtPRK_PO_VN.Location = New System.Drawing.Point(367, 270)
        Me.txtPRK_PO_VN.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPRK_PO_VN.Name = "txtPRK_PO_VN"
        Me.txtPRK_PO_VN.Size = New System.Drawing.Size(132, 22)
        Me.txtPRK_PO_VN.TabIndex = 21
        Me.txtPRK_PO_VN.Text = "794"
        Me.txtPRK_PO_VN.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnZobrazPrubeh
        '
        Me.btnZobrazPrubeh.Location = New System.Drawing.Point(666, 497)
        Me.btnZobrazPrubeh.Margin = New System.Windows.Forms.Padding(4)
        Me.btnZobrazPrubeh.Name = "btnZobrazPrubeh"
        Me.btnZobrazPrubeh.Size = New System.Drawing.Size(117, 28)
        Me.btnZobrazPrubeh.TabIndex = 22
        Me.btnZobrazPrubeh.Text = "Zobraz Průběh"
        Me.btnZobrazPrubeh.UseVisualStyleBackColor = True
        '
        'btnSchovejPrubeh
        '
        Me.btnSchovejPrubeh.Location = New System.Drawing.Point(791, 497)
        Me.btnSchovejPrubeh.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSchovejPrubeh.Name = "btnSchovejPrubeh"
        Me.btnSchovejPrubeh.Size = New System.Drawing.Size(117, 28)
        Me.btnSchovejPrubeh.TabIndex = 23
        Me.btnSchovejPrubeh.Text = "Schovej Průběh"
        Me.btnSchovejPrubeh.UseVisualStyleBackColor = True
        '
        'lblIcoMajitele
        '
        Me.lblIcoMajitele.AutoSize = True
        Me.lblIcoMajitele.Location = New System.Drawing.Point(624, 210)
        Me.lblIcoMajitele.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblIcoMajitele.Name = "lblIcoMajitele"
        Me.lblIcoMajitele.Size = New System.Drawing.Size(80, 16)
        Me.lblIcoMajitele.TabIndex = 24
        Me.lblIcoMajitele.Text = "IČO majitele"
        '
        'txtIcoMajitele
        '
        Me.txtIcoMajitele.Location = New System.Drawing.Point(715, 210)
        Me.txtIcoMajitele.Margin = New System.Windows.Forms.Padding(4)
        Me.txtIcoMajitele.Name = "txtIcoMajitele"
        Me.txtIcoMajitele.Size = New System.Drawing.Size(193, 22)
        Me.txtIcoMajitele.TabIndex = 25
        Me.txtIcoMajitele.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblInitialize
        '
        Me.lblInitialize.AutoSize = True
        Me.lblInitialize.Location = New System.Drawing.Point(364, 93)
        Me.lblInitialize.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblInitialize.Name = "lblInitialize"
        Me.lblInitialize.Size = New System.Drawing.Size(133, 16)
        Me.lblInitialize.TabIndex = 26
        Me.lblInitialize.Text = "Inicializovat knihovnu"
        '
        'lstIcoMajitele
        '
        Me.lstIcoMajitele.FormattingEnabled = True
        Me.lstIcoMajitele.ItemHeight = 16
        Me.lstIcoMajitele.Location = New System.Drawing.Point(627, 275)
        Me.lstIcoMajitele.MultiColumn = True
        Me.lstIcoMajitele.Name = "lstIcoMajitele"
        Me.lstIcoMajitele.Size = New System.Drawing.Size(282, 100)
        Me.lstIcoMajitele.TabIndex = 27
        '
        'bntIcoMajitele
        '
        Me.bntIcoMajitele.Location = New System.Drawing.Point(627, 240)
        Me.bntIcoMajitele.Margin = New System.Windows.Forms.Padding(4)
        Me.bntIcoMajitele.Name = "bntIcoMajitele"
        Me.bntIcoMajitele.Size = New System.Drawing.Size(285, 28)
        Me.bntIcoMajitele.TabIndex = 28
        Me.bntIcoMajitele.Text = "Načti IČO nakonfigurovaných maj. z DB"
        Me.bntIcoMajitele.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(925, 544)
        Me.Controls.Add(Me.bntIcoMajitele)
        Me.Controls.Add(Me.lstIcoMajitele)
        Me.Controls.Add(Me.lblInitialize)
        Me.Controls.Add(Me.txtIcoMajitele)
        Me.Controls.Add(Me.lblIcoMajitele)
        Me.Controls.Add(Me.btnSchovejPrubeh)
        Me.Controls.Add(Me.btnZobrazPrubeh)
        Me.Controls.Add(Me.txtPRK_PO_VN)
        Me.Controls.Add(Me.btnZalozitPRK_PO_VN)
        Me.Controls.Add(Me.btnZrusitUhradu)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnZobrazNastaveniJad)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dtpDatumUhrady)
        Me.Controls.Add(Me.txtPrilohaId)
        Me.Controls.Add(Me.txtEid)
        Me.Controls.Add(Me.btnPridatPrilohu)
        Me.Controls.Add(Me.btnUhradDoklad)
        Me.Controls.Add(Me.btnDejStavDokladu)
        Me.Controls.Add(Me.btnOdeslatDoklad)
        Me.Controls.Add(Me.btnPRK_Pred_VZ)
        Me.Controls.Add(Me.btnPRK_Pred_VN)
        Me.Controls.Add(Me.btnZobrazNastaveni)
        Me.Controls.Add(Me.txtPRK_Pred_VZ)
        Me.Controls.Add(Me.txtPRK_Pred_VN)
        Me.Controls.Add(Me.txtPRK_PO_VZ)
        Me.Controls.Add(Me.btnZalozitPRK_PO_VZ)
        Me.Controls.Add(Me.btnInitialize)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.txtAppName)
        Me.Controls.Add(Me.txtGconnect)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnEcho)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmMain"
        Me.Text = "Croseus - testovací formulář pro volání WS"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnEcho As Button
    Friend WithEvents txtGconnect As TextBox
    Friend WithEvents txtAppName As TextBox
    Friend WithEvents txtUserName As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents btnInitialize As Button
    Friend WithEvents btnZalozitPRK_PO_VZ As Button
    Friend WithEvents txtPRK_PO_VZ As TextBox
    Friend WithEvents btnZobrazNastaveni As Button
    Friend WithEvents btnPRK_Pred_VN As Button
    Friend WithEvents btnPRK_Pred_VZ As Button
    Friend WithEvents btnOdeslatDoklad As Button
    Friend WithEvents btnDejStavDokladu As Button
    Friend WithEvents btnUhradDoklad As Button
    Friend WithEvents txtPRK_Pred_VN As TextBox
    Friend WithEvents txtPRK_Pred_VZ As TextBox
    Friend WithEvents btnPridatPrilohu As Button
    Friend WithEvents txtEid As TextBox
    Friend WithEvents dtpDatumUhrady As DateTimePicker
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtPrilohaId As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents btnZobrazNastaveniJad As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents btnZrusitUhradu As Button
    Friend WithEvents btnZalozitPRK_PO_VN As Button
    Friend WithEvents txtPRK_PO_VN As TextBox
    Friend WithEvents btnZobrazPrubeh As Button
    Friend WithEvents btnSchovejPrubeh As Button
    Friend WithEvents lblIcoMajitele As Label
    Friend WithEvents txtIcoMajitele As TextBox
    Friend WithEvents lblInitialize As Label
    Friend WithEvents lstIcoMajitele As ListBox
    Friend WithEvents bntIcoMajitele As Button
End Class
