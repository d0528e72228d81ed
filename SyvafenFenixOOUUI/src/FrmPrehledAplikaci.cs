/*
 * Shows rows of the Aplikace table of a DtsFenix dataset in a read-only DevExpress grid, bound
 * through aplikaceBindingSource, whose DataMember names that table. The table is filled once on
 * form load by DtmFenix.NactiPrehledAplikaci, and the grid then shows prefix_apl and nazev_apl
 * with an auto-filter row.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using Syvafen.Fenix.OOU.Business.DB;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;

namespace Syvafen.Fenix.OOU.UI
{
    public class FrmPrehledAplikaci : DevExpress.XtraEditors.XtraForm
    {
        private IContainer components;
        private DevExpress.XtraGrid.GridControl gridControl1;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView1;
        private BindingSource aplikaceBindingSource;
        private DevExpress.XtraGrid.Columns.GridColumn colid_apl;
        private DevExpress.XtraGrid.Columns.GridColumn colprefix_apl;
        private DevExpress.XtraGrid.Columns.GridColumn colnazev_apl;
        /// <summary>
        /// Created in InitializeComponent; the binding source reads its Aplikace table, so the
        /// loader must fill this same instance.
        /// </summary>
        private DtsFenix dtsFenix;
        private DtmFenix dtmFenix;

        #region Construction

        public FrmPrehledAplikaci()
        {
            InitializeComponent();
        }

        private void FrmAplikace_Load(object sender, EventArgs e)
        {
            // Skips loading in the designer, where the data call would otherwise run at design
            // time.
            if (!this.DesignMode)
            {
                this.dtmFenix.NactiPrehledAplikaci(this.dtsFenix.Aplikace);
            }
        }
        #endregion

        #region Dispose

        // Clean up any resources being used.
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                    components.Dispose();
            }
            base.Dispose(disposing);
        }
        #endregion

        #region Component Designer generated code
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.gridControl1 = new DevExpress.XtraGrid.GridControl();
            this.aplikaceBindingSource = new BindingSource();
            this.dtsFenix = new DtsFenix();
            this.gridView1 = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colid_apl = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colprefix_apl = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colnazev_apl = new DevExpress.XtraGrid.Columns.GridColumn();
            this.dtmFenix = new DtmFenix();
            ((System.ComponentModel.ISupportInitialize)(this.gridControl1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.aplikaceBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtsFenix)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).BeginInit();
            this.SuspendLayout();
            // 
            // gridControl1
            // 
            this.gridControl1.DataSource = this.aplikaceBindingSource;
            this.gridControl1.Dock = DockStyle.Fill;
            this.gridControl1.Location = new Point(0, 0);
            this.gridControl1.MainView = this.gridView1;
            this.gridControl1.Name = "gridControl1";
            this.gridControl1.Size = new Size(800, 450);
            this.gridControl1.TabIndex = 0;
            this.gridControl1.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridView1});
            // 
            // aplikaceBindingSource
            // 
            this.aplikaceBindingSource.DataMember = "Aplikace";
            this.aplikaceBindingSource.DataSource = this.dtsFenix;
            // 
            // dtsFenix
            // 
            this.dtsFenix.DataSetName = "DtsFenix";
            this.dtsFenix.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema;
            // 
            // gridView1
            // 
            this.gridView1.Columns.AddRange(new GridColumn[] {
            this.colid_apl,
            this.colprefix_apl,
            this.colnazev_apl});
            this.gridView1.GridControl = this.gridControl1;
            this.gridView1.Name = "gridView1";
            this.gridView1.OptionsBehavior.Editable = false;
            this.gridView1.OptionsView.ShowAutoFilterRow = true;
            // 
            // colid_apl
            // 
            this.colid_apl.Caption = "ID";
            this.colid_apl.FieldName = "id_apl";
            this.colid_apl.Name = "colid_apl";
            this.colid_apl.OptionsColumn.AllowEdit = false;
            // 
            // colprefix_apl
            // 
            this.colprefix_apl.Caption = "Agenda";
            this.colprefix_apl.FieldName = "prefix_apl";
            this.colprefix_apl.Name = "colprefix_apl";
            this.colprefix_apl.Visible = true;
            this.colprefix_apl.VisibleIndex = 0;
            // 
            // colnazev_apl
            // 
            this.colnazev_apl.Caption = "Název";
            this.colnazev_apl.FieldName = "nazev_apl";
            this.colnazev_apl.Name = "colnazev_apl";
            this.colnazev_apl.Visible = true;
            this.colnazev_apl.VisibleIndex = 1;
            // 
            // FrmPrehledAplikaci
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(800, 450);
            this.Controls.Add(this.gridControl1);
            this.Name = "FrmPrehledAplikaci";
            this.Text = "Přehled agend";
            this.Load += new EventHandler(this.FrmAplikace_Load);
            ((System.ComponentModel.ISupportInitialize)(this.gridControl1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.aplikaceBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtsFenix)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion
    }
}
