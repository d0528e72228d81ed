/*
 * Base list form: a read-only DevExpress grid fills the window above a bottom row of buttons.
 * Derived forms call NastavSeznam to bind a dataset table and add columns, and add buttons with
 * PridejTlacitko. They read the focused row through VybranyRadek and override OtevritRadek, which
 * a double-click on a data row calls.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using Syvafen.Fenix.OOU.UI.DevEx;

namespace Syvafen.Fenix.OOU.UI
{
    /// <summary> Společný základ seznamů (číselníky, přehled majitelů, výběrové dialogy): grid nad tabulkou datasetu a řada tlačítek dole. </summary>
    public class FrmSeznam : DevExpress.XtraEditors.XtraForm
    {
        /// <summary>
        /// Holds the BindingSource, so Dispose releases it together with the form.
        /// </summary>
        private IContainer components = new Container();
        protected DevExpress.XtraGrid.GridControl gridControl1;
        protected DevExpress.XtraGrid.Views.Grid.GridView gridView1;
        protected BindingSource seznamBindingSource;
        private FlowLayoutPanel pnlTlacitka;

        public FrmSeznam()
        {
            this.gridControl1 = new DevExpress.XtraGrid.GridControl();
            this.gridView1 = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.seznamBindingSource = new BindingSource(this.components);
            this.pnlTlacitka = new FlowLayoutPanel();
            ((ISupportInitialize)(this.gridControl1)).BeginInit();
            this.gridControl1.Dock = DockStyle.Fill;
            this.gridControl1.MainView = this.gridView1;
            this.gridControl1.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] { this.gridView1 });
            this.gridView1.GridControl = this.gridControl1;
            this.gridView1.OptionsBehavior.Editable = false;
            this.gridView1.DoubleClick += new EventHandler(this.gridView1_DoubleClick);
            this.pnlTlacitka.Dock = DockStyle.Bottom;
            // The panel flows right to left, so the first button added stands rightmost: adding
            // Storno and then OK puts OK to the left of Storno.
            this.pnlTlacitka.FlowDirection = FlowDirection.RightToLeft;
            this.pnlTlacitka.Height = 34;
            this.ClientSize = new Size(700, 420);
            this.Controls.Add(this.gridControl1);
            this.Controls.Add(this.pnlTlacitka);
        }

        /// <summary> Naváže grid na tabulku a nastaví viditelné sloupce (dvojice pole, titulek). </summary>
        protected void NastavSeznam(object dataSource, string dataMember, params string[] polePopisky)
        {
            this.seznamBindingSource.DataSource = dataSource;
            this.seznamBindingSource.DataMember = dataMember;
            // The loop runs over whole pairs only, so an odd last name is skipped. VisibleIndex is
            // the pair number: ("ico","IČ","naz_org","Název") gives colico at 0 and colnaz_org at
            // 1.
            for (int i = 0; i + 1 < polePopisky.Length; i += 2)
            {
                this.gridView1.Columns.Add(new DevExpress.XtraGrid.Columns.GridColumn()
                {
                    FieldName = polePopisky[i], Caption = polePopisky[i + 1], Name = "col" + polePopisky[i], Visible = true, VisibleIndex = i / 2, Width = 150
                });
            }
            this.gridControl1.DataSource = this.seznamBindingSource;
            ((ISupportInitialize)(this.gridControl1)).EndInit();
        }

        protected Button PridejTlacitko(string text, DialogResult vysledek, EventHandler obsluha = null)
        {
            // When clicked, a DialogResult other than None closes a modal form with that result;
            // None leaves the closing to the handler.
            var tlacitko = new Button() { Text = text, DialogResult = vysledek, Width = 100 };
            if (obsluha != null)
                tlacitko.Click += obsluha;
            this.pnlTlacitka.Controls.Add(tlacitko);
            return tlacitko;
        }

        /// <summary>
        /// Gives the data row behind the grid's focused row, which derived forms cast to their
        /// typed row.
        /// </summary>
        protected DataRow VybranyRadek => this.gridView1.GetFocusedDataRow();

        /// <summary> Dvojklik na řádku seznamu. </summary>
        protected virtual void OtevritRadek()
        {
        }

        private void gridView1_DoubleClick(object sender, EventArgs e)
        {
            // Only a hit on a data row opens it; a double-click on a header or on empty space does
            // nothing.
            if (gridView1.JePoziceRadku((e as MouseEventArgs).Location))
            {
                OtevritRadek();
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
