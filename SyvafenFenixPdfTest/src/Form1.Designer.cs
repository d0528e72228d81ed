namespace Syvafen.Fenix.PdfTest
{
    partial class Form1
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.txtPathNamePdf = new System.Windows.Forms.TextBox();
            this.lblPathNamePdf = new System.Windows.Forms.Label();
            this.btnPrilohy = new System.Windows.Forms.Button();
            this.lblSeznamPriloh = new System.Windows.Forms.Label();
            this.lstSeznamPriloh = new System.Windows.Forms.ListBox();
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.btnOtevrit = new System.Windows.Forms.Button();
            this.lblNadpis1 = new System.Windows.Forms.Label();
            this.lblNadpis2 = new System.Windows.Forms.Label();
            this.lblPathNameNewPdf = new System.Windows.Forms.Label();
            this.txtPathNameNewPdf = new System.Windows.Forms.TextBox();
            this.btnSeznamPriloh = new System.Windows.Forms.Button();
            this.btnSeznamPrilohPridat = new System.Windows.Forms.Button();
            this.btnPrilohyDoPdf = new System.Windows.Forms.Button();
            this.btnPrilohyDoAdresare = new System.Windows.Forms.Button();
            this.txtPathAttachements = new System.Windows.Forms.TextBox();
            this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this.lblPathAttachements = new System.Windows.Forms.Label();
            this.txtPathNamePdfA = new System.Windows.Forms.TextBox();
            this.lblNadpis3 = new System.Windows.Forms.Label();
            this.btnKonverzeDoPdfA = new System.Windows.Forms.Button();
            this.lblPathNamePdfA = new System.Windows.Forms.Label();
            this.cmbCompatibility = new System.Windows.Forms.ComboBox();
            this.btnVerzePdf = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // txtPathNamePdf
            // 
            this.txtPathNamePdf.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtPathNamePdf.Location = new System.Drawing.Point(25, 66);
            this.txtPathNamePdf.Name = "txtPathNamePdf";
            this.txtPathNamePdf.Size = new System.Drawing.Size(741, 22);
            this.txtPathNamePdf.TabIndex = 0;
            this.txtPathNamePdf.Text = "D:\\a\\EFaktura\\eFA_ISDOC_PDF.pdf";
            // 
            // lblPathNamePdf
            // 
            this.lblPathNamePdf.AutoSize = true;
            this.lblPathNamePdf.Location = new System.Drawing.Point(31, 47);
            this.lblPathNamePdf.Name = "lblPathNamePdf";
            this.lblPathNamePdf.Size = new System.Drawing.Size(167, 16);
            this.lblPathNamePdf.TabIndex = 1;
            this.lblPathNamePdf.Text = "Cesta a název Pdf souboru";
            // 
            // btnPrilohy
            // 
            this.btnPrilohy.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.064F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.btnPrilohy.Location = new System.Drawing.Point(25, 104);
            this.btnPrilohy.Name = "btnPrilohy";
            this.btnPrilohy.Size = new System.Drawing.Size(218, 30);
            this.btnPrilohy.TabIndex = 2;
            this.btnPrilohy.Text = "Přílohy obsažené v Pdf";
            this.btnPrilohy.UseVisualStyleBackColor = true;
            this.btnPrilohy.Click += new System.EventHandler(this.btnPrilohy_Click);
            // 
            // lblSeznamPriloh
            // 
            this.lblSeznamPriloh.AutoSize = true;
            this.lblSeznamPriloh.Location = new System.Drawing.Point(22, 221);
            this.lblSeznamPriloh.Name = "lblSeznamPriloh";
            this.lblSeznamPriloh.Size = new System.Drawing.Size(92, 16);
            this.lblSeznamPriloh.TabIndex = 3;
            this.lblSeznamPriloh.Text = "Seznam příloh";
            // 
            // lstSeznamPriloh
            // 
            this.lstSeznamPriloh.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lstSeznamPriloh.FormattingEnabled = true;
            this.lstSeznamPriloh.ItemHeight = 16;
            this.lstSeznamPriloh.Location = new System.Drawing.Point(25, 240);
            this.lstSeznamPriloh.Name = "lstSeznamPriloh";
            this.lstSeznamPriloh.Size = new System.Drawing.Size(741, 180);
            this.lstSeznamPriloh.TabIndex = 4;
            // 
            // openFileDialog1
            // 
            this.openFileDialog1.FileName = "openFileDialog1";
            // 
            // btnOtevrit
            // 
            this.btnOtevrit.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnOtevrit.Location = new System.Drawing.Point(775, 67);
            this.btnOtevrit.Name = "btnOtevrit";
            this.btnOtevrit.Size = new System.Drawing.Size(30, 23);
            this.btnOtevrit.TabIndex = 5;
            this.btnOtevrit.Text = "...";
            this.btnOtevrit.UseVisualStyleBackColor = true;
            this.btnOtevrit.Click += new System.EventHandler(this.btnOtevrit_Click);
            // 
            // lblNadpis1
            // 
            this.lblNadpis1.AutoSize = true;
            this.lblNadpis1.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.792F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.lblNadpis1.Location = new System.Drawing.Point(12, 20);
            this.lblNadpis1.Name = "lblNadpis1";
            this.lblNadpis1.Size = new System.Drawing.Size(271, 20);
            this.lblNadpis1.TabIndex = 6;
            this.lblNadpis1.Text = "Přečtění příloh ze souboru pdf:";
            // 
            // lblNadpis2
            // 
            this.lblNadpis2.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lblNadpis2.AutoSize = true;
            this.lblNadpis2.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.792F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.lblNadpis2.Location = new System.Drawing.Point(12, 445);
            this.lblNadpis2.Name = "lblNadpis2";
            this.lblNadpis2.Size = new System.Drawing.Size(401, 20);
            this.lblNadpis2.TabIndex = 7;
            this.lblNadpis2.Text = "Vložení příloh do výše uvedeného souboru pdf:";
            // 
            // lblPathNameNewPdf
            // 
            this.lblPathNameNewPdf.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lblPathNameNewPdf.AutoSize = true;
            this.lblPathNameNewPdf.Location = new System.Drawing.Point(31, 474);
            this.lblPathNameNewPdf.Name = "lblPathNameNewPdf";
            this.lblPathNameNewPdf.Size = new System.Drawing.Size(259, 16);
            this.lblPathNameNewPdf.TabIndex = 9;
            this.lblPathNameNewPdf.Text = "Cesta a název nově vzniklého Pdf souboru";
            // 
            // txtPathNameNewPdf
            // 
            this.txtPathNameNewPdf.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtPathNameNewPdf.Location = new System.Drawing.Point(25, 493);
            this.txtPathNameNewPdf.Name = "txtPathNameNewPdf";
            this.txtPathNameNewPdf.Size = new System.Drawing.Size(740, 22);
            this.txtPathNameNewPdf.TabIndex = 8;
            this.txtPathNameNewPdf.Text = "D:\\a\\EFaktura\\eFA_ISDOC_PDFNew.pdf";
            // 
            // btnSeznamPriloh
            // 
            this.btnSeznamPriloh.Location = new System.Drawing.Point(575, 212);
            this.btnSeznamPriloh.Name = "btnSeznamPriloh";
            this.btnSeznamPriloh.Size = new System.Drawing.Size(174, 25);
            this.btnSeznamPriloh.TabIndex = 10;
            this.btnSeznamPriloh.Text = "Smaž seznam příloh";
            this.btnSeznamPriloh.UseVisualStyleBackColor = true;
            this.btnSeznamPriloh.Click += new System.EventHandler(this.btnSeznamPriloh_Click);
            // 
            // btnSeznamPrilohPridat
            // 
            this.btnSeznamPrilohPridat.Location = new System.Drawing.Point(361, 212);
            this.btnSeznamPrilohPridat.Name = "btnSeznamPrilohPridat";
            this.btnSeznamPrilohPridat.Size = new System.Drawing.Size(208, 25);
            this.btnSeznamPrilohPridat.TabIndex = 11;
            this.btnSeznamPrilohPridat.Text = "Přidat přílohu do seznamu";
            this.btnSeznamPrilohPridat.UseVisualStyleBackColor = true;
            this.btnSeznamPrilohPridat.Click += new System.EventHandler(this.btnSeznamPrilohPridat_Click);
            // 
            // btnPrilohyDoPdf
            // 
            this.btnPrilohyDoPdf.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.btnPrilohyDoPdf.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.064F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.btnPrilohyDoPdf.Location = new System.Drawing.Point(25, 533);
            this.btnPrilohyDoPdf.Name = "btnPrilohyDoPdf";
            this.btnPrilohyDoPdf.Size = new System.Drawing.Size(234, 30);
            this.btnPrilohyDoPdf.TabIndex = 12;
            this.btnPrilohyDoPdf.Text = "Vlož přílohy do Pdf";
            this.btnPrilohyDoPdf.UseVisualStyleBackColor = true;
            this.btnPrilohyDoPdf.Click += new System.EventHandler(this.btnPrilohyDoPdf_Click);
            // 
            // btnPrilohyDoAdresare
            // 
            this.btnPrilohyDoAdresare.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.064F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.btnPrilohyDoAdresare.Location = new System.Drawing.Point(25, 155);
            this.btnPrilohyDoAdresare.Name = "btnPrilohyDoAdresare";
            this.btnPrilohyDoAdresare.Size = new System.Drawing.Size(302, 30);
            this.btnPrilohyDoAdresare.TabIndex = 13;
            this.btnPrilohyDoAdresare.Text = "Přílohy obsažené v Pdf do adresáře";
            this.btnPrilohyDoAdresare.UseVisualStyleBackColor = true;
            this.btnPrilohyDoAdresare.Click += new System.EventHandler(this.btnPrilohyDoAdresare_Click);
            // 
            // txtPathAttachements
            // 
            this.txtPathAttachements.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtPathAttachements.Location = new System.Drawing.Point(343, 160);
            this.txtPathAttachements.Name = "txtPathAttachements";
            this.txtPathAttachements.Size = new System.Drawing.Size(423, 22);
            this.txtPathAttachements.TabIndex = 14;
            this.txtPathAttachements.Text = "D:\\a\\EFaktura\\PrilohyPdf";
            this.toolTip1.SetToolTip(this.txtPathAttachements, "Přílhy obsažené v souboru PDF uloží do adresáře.");
            // 
            // lblPathAttachements
            // 
            this.lblPathAttachements.AutoSize = true;
            this.lblPathAttachements.Location = new System.Drawing.Point(340, 141);
            this.lblPathAttachements.Name = "lblPathAttachements";
            this.lblPathAttachements.Size = new System.Drawing.Size(179, 16);
            this.lblPathAttachements.TabIndex = 15;
            this.lblPathAttachements.Text = "Cesta na adresář příloh v Pdf";
            // 
            // txtPathNamePdfA
            // 
            this.txtPathNamePdfA.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtPathNamePdfA.BackColor = System.Drawing.SystemColors.Menu;
            this.txtPathNamePdfA.Location = new System.Drawing.Point(300, 622);
            this.txtPathNamePdfA.Name = "txtPathNamePdfA";
            this.txtPathNamePdfA.Size = new System.Drawing.Size(465, 22);
            this.txtPathNamePdfA.TabIndex = 19;
            this.toolTip1.SetToolTip(this.txtPathNamePdfA, "Cesta a název souboru pdfA se vytvoří až po úspěšné konverzi.");
            // 
            // lblNadpis3
            // 
            this.lblNadpis3.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lblNadpis3.AutoSize = true;
            this.lblNadpis3.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.792F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.lblNadpis3.Location = new System.Drawing.Point(12, 585);
            this.lblNadpis3.Name = "lblNadpis3";
            this.lblNadpis3.Size = new System.Drawing.Size(268, 20);
            this.lblNadpis3.TabIndex = 16;
            this.lblNadpis3.Text = "Konverze souboru pdf do pdfA:";
            // 
            // btnKonverzeDoPdfA
            // 
            this.btnKonverzeDoPdfA.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.btnKonverzeDoPdfA.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.064F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.btnKonverzeDoPdfA.Location = new System.Drawing.Point(25, 617);
            this.btnKonverzeDoPdfA.Name = "btnKonverzeDoPdfA";
            this.btnKonverzeDoPdfA.Size = new System.Drawing.Size(148, 30);
            this.btnKonverzeDoPdfA.TabIndex = 17;
            this.btnKonverzeDoPdfA.Text = "Spustit konverzi";
            this.btnKonverzeDoPdfA.UseVisualStyleBackColor = true;
            this.btnKonverzeDoPdfA.Click += new System.EventHandler(this.btnKonverzeDoPdfA_Click);
            // 
            // lblPathNamePdfA
            // 
            this.lblPathNamePdfA.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lblPathNamePdfA.AutoSize = true;
            this.lblPathNamePdfA.Location = new System.Drawing.Point(297, 589);
            this.lblPathNamePdfA.Name = "lblPathNamePdfA";
            this.lblPathNamePdfA.Size = new System.Drawing.Size(268, 16);
            this.lblPathNamePdfA.TabIndex = 18;
            this.lblPathNamePdfA.Text = "Cesta a název nově vzniklého PdfA souboru";
            // 
            // cmbCompatibility
            // 
            this.cmbCompatibility.FormattingEnabled = true;
            this.cmbCompatibility.Location = new System.Drawing.Point(179, 620);
            this.cmbCompatibility.Name = "cmbCompatibility";
            this.cmbCompatibility.Size = new System.Drawing.Size(112, 24);
            this.cmbCompatibility.TabIndex = 20;
            // 
            // btnVerzePdf
            // 
            this.btnVerzePdf.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.064F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.btnVerzePdf.Location = new System.Drawing.Point(548, 104);
            this.btnVerzePdf.Name = "btnVerzePdf";
            this.btnVerzePdf.Size = new System.Drawing.Size(218, 30);
            this.btnVerzePdf.TabIndex = 21;
            this.btnVerzePdf.Text = "Verze souboru Pdf";
            this.btnVerzePdf.UseVisualStyleBackColor = true;
            this.btnVerzePdf.Click += new System.EventHandler(this.btnVerzePdf_Click);
            // 
            // Form1
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(8F, 16F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(817, 683);
            this.Controls.Add(this.btnVerzePdf);
            this.Controls.Add(this.cmbCompatibility);
            this.Controls.Add(this.txtPathNamePdfA);
            this.Controls.Add(this.lblPathNamePdfA);
            this.Controls.Add(this.btnKonverzeDoPdfA);
            this.Controls.Add(this.lblNadpis3);
            this.Controls.Add(this.lblPathAttachements);
            this.Controls.Add(this.txtPathAttachements);
            this.Controls.Add(this.btnPrilohyDoAdresare);
            this.Controls.Add(this.btnPrilohyDoPdf);
            this.Controls.Add(this.btnSeznamPrilohPridat);
            this.Controls.Add(this.btnSeznamPriloh);
            this.Controls.Add(this.lblPathNameNewPdf);
            this.Controls.Add(this.txtPathNameNewPdf);
            this.Controls.Add(this.lblNadpis2);
            this.Controls.Add(this.lblNadpis1);
            this.Controls.Add(this.btnOtevrit);
            this.Controls.Add(this.lstSeznamPriloh);
            this.Controls.Add(this.lblSeznamPriloh);
            this.Controls.Add(this.btnPrilohy);
            this.Controls.Add(this.lblPathNamePdf);
            this.Controls.Add(this.txtPathNamePdf);
            this.Name = "Form1";
            this.Text = "Test Pdf obsahující přílohy";
            this.Load += new System.EventHandler(this.Form1_Load);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.TextBox txtPathNamePdf;
        private System.Windows.Forms.Label lblPathNamePdf;
        private System.Windows.Forms.Button btnPrilohy;
        private System.Windows.Forms.Label lblSeznamPriloh;
        private System.Windows.Forms.ListBox lstSeznamPriloh;
        private System.Windows.Forms.OpenFileDialog openFileDialog1;
        private System.Windows.Forms.Button btnOtevrit;
        private System.Windows.Forms.Label lblNadpis1;
        private System.Windows.Forms.Label lblNadpis2;
        private System.Windows.Forms.Label lblPathNameNewPdf;
        private System.Windows.Forms.TextBox txtPathNameNewPdf;
        private System.Windows.Forms.Button btnSeznamPriloh;
        private System.Windows.Forms.Button btnSeznamPrilohPridat;
        private System.Windows.Forms.Button btnPrilohyDoPdf;
        private System.Windows.Forms.Button btnPrilohyDoAdresare;
        private System.Windows.Forms.TextBox txtPathAttachements;
        private System.Windows.Forms.ToolTip toolTip1;
        private System.Windows.Forms.Label lblPathAttachements;
        private System.Windows.Forms.Label lblNadpis3;
        private System.Windows.Forms.Button btnKonverzeDoPdfA;
        private System.Windows.Forms.Label lblPathNamePdfA;
        private System.Windows.Forms.TextBox txtPathNamePdfA;
        private System.Windows.Forms.ComboBox cmbCompatibility;
        private System.Windows.Forms.Button btnVerzePdf;
    }
}
