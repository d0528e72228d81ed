namespace Syvafen.Fenix.UpdateServiceControl {
	partial class frmDbLogView {
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		/// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
		protected override void Dispose(bool disposing) {
			if (disposing && (components != null)) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Windows Form Designer generated code

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent() {
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmDbLogView));
			this.tbcDbLogView = new System.Windows.Forms.TabControl();
			this.tbpReview = new System.Windows.Forms.TabPage();
			this.dgvReview = new System.Windows.Forms.DataGridView();
			this.tbpFiles = new System.Windows.Forms.TabPage();
			this.btnOpenFile = new System.Windows.Forms.Button();
			this.dgvDbLogView = new System.Windows.Forms.DataGridView();
			this.tbcDbLogView.SuspendLayout();
			this.tbpReview.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.dgvReview)).BeginInit();
			this.tbpFiles.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.dgvDbLogView)).BeginInit();
			this.SuspendLayout();
			// 
			// tbcDbLogView
			// 
			this.tbcDbLogView.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
			| System.Windows.Forms.AnchorStyles.Left) 
			| System.Windows.Forms.AnchorStyles.Right)));
			this.tbcDbLogView.Controls.Add(this.tbpReview);
			this.tbcDbLogView.Controls.Add(this.tbpFiles);
			this.tbcDbLogView.Location = new System.Drawing.Point(2, 5);
			this.tbcDbLogView.Name = "tbcDbLogView";
			this.tbcDbLogView.SelectedIndex = 0;
			this.tbcDbLogView.Size = new System.Drawing.Size(815, 484);
			this.tbcDbLogView.TabIndex = 1;
			this.tbcDbLogView.Selected += new System.Windows.Forms.TabControlEventHandler(this.tbcDbLogView_Selected);
			// 
			// tbpReview
			// 
			this.tbpReview.Controls.Add(this.dgvReview);
			this.tbpReview.Location = new System.Drawing.Point(4, 22);
			this.tbpReview.Name = "tbpReview";
			this.tbpReview.Padding = new System.Windows.Forms.Padding(3);
			this.tbpReview.Size = new System.Drawing.Size(807, 458);
			this.tbpReview.TabIndex = 0;
			this.tbpReview.Text = " Přehled ";
			this.tbpReview.UseVisualStyleBackColor = true;
			// 
			// dgvReview
			// 
			this.dgvReview.AllowUserToAddRows = false;
			this.dgvReview.AllowUserToDeleteRows = false;
			this.dgvReview.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
			| System.Windows.Forms.AnchorStyles.Left) 
			| System.Windows.Forms.AnchorStyles.Right)));
			this.dgvReview.BackgroundColor = System.Drawing.SystemColors.Window;
			this.dgvReview.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
			this.dgvReview.Location = new System.Drawing.Point(2, 2);
			this.dgvReview.Name = "dgvReview";
			this.dgvReview.ReadOnly = true;
			this.dgvReview.Size = new System.Drawing.Size(803, 454);
			this.dgvReview.TabIndex = 5;
			this.dgvReview.ColumnHeaderMouseClick += new System.Windows.Forms.DataGridViewCellMouseEventHandler(this.dgvReview_ColumnHeaderMouseClick);
			this.dgvReview.Paint += new System.Windows.Forms.PaintEventHandler(this.dgvReview_Paint);
			// 
			// tbpFiles
			// 
			this.tbpFiles.Controls.Add(this.btnOpenFile);
			this.tbpFiles.Controls.Add(this.dgvDbLogView);
			this.tbpFiles.Location = new System.Drawing.Point(4, 22);
			this.tbpFiles.Name = "tbpFiles";
			this.tbpFiles.Padding = new System.Windows.Forms.Padding(3);
			this.tbpFiles.Size = new System.Drawing.Size(807, 458);
			this.tbpFiles.TabIndex = 1;
			this.tbpFiles.Text = " Soubory ";
			this.tbpFiles.UseVisualStyleBackColor = true;
			// 
			// btnOpenFile
			// 
			this.btnOpenFile.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.btnOpenFile.Location = new System.Drawing.Point(727, 434);
			this.btnOpenFile.Margin = new System.Windows.Forms.Padding(2);
			this.btnOpenFile.Name = "btnOpenFile";
			this.btnOpenFile.Size = new System.Drawing.Size(79, 21);
			this.btnOpenFile.TabIndex = 5;
			this.btnOpenFile.Text = "Otevřít ...";
			this.btnOpenFile.UseVisualStyleBackColor = true;
			this.btnOpenFile.Click += new System.EventHandler(this.btnOpenFile_Click);
			// 
			// dgvDbLogView
			// 
			this.dgvDbLogView.AllowUserToAddRows = false;
			this.dgvDbLogView.AllowUserToDeleteRows = false;
			this.dgvDbLogView.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
			| System.Windows.Forms.AnchorStyles.Left) 
			| System.Windows.Forms.AnchorStyles.Right)));
			this.dgvDbLogView.BackgroundColor = System.Drawing.SystemColors.Window;
			this.dgvDbLogView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
			this.dgvDbLogView.Location = new System.Drawing.Point(2, 2);
			this.dgvDbLogView.Name = "dgvDbLogView";
			this.dgvDbLogView.ReadOnly = true;
			this.dgvDbLogView.Size = new System.Drawing.Size(803, 430);
			this.dgvDbLogView.TabIndex = 4;
			this.dgvDbLogView.ColumnHeaderMouseClick += new System.Windows.Forms.DataGridViewCellMouseEventHandler(this.dgvDbLogView_ColumnHeaderMouseClick);
			// 
			// frmDbLogView
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.BackColor = System.Drawing.SystemColors.Window;
			this.ClientSize = new System.Drawing.Size(819, 491);
			this.Controls.Add(this.tbcDbLogView);
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "frmDbLogView";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Výpis výsledků instalace ...";
			this.Load += new System.EventHandler(this.frmResultLogView_Load);
			this.Paint += new System.Windows.Forms.PaintEventHandler(this.frmDbLogView_Paint);
			this.tbcDbLogView.ResumeLayout(false);
			this.tbpReview.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.dgvReview)).EndInit();
			this.tbpFiles.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.dgvDbLogView)).EndInit();
			this.ResumeLayout(false);

		}

		#endregion

		private System.Windows.Forms.TabControl tbcDbLogView;
		private System.Windows.Forms.TabPage tbpReview;
		private System.Windows.Forms.TabPage tbpFiles;
		private System.Windows.Forms.DataGridView dgvDbLogView;
		private System.Windows.Forms.Button btnOpenFile;
		private System.Windows.Forms.DataGridView dgvReview;
	}
}
