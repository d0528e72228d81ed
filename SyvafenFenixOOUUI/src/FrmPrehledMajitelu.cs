/*
 * Shows each owner's settings in a master grid over the MajitelSubjektZmena table, with
 * per-subject details below each row. The form loads this data when it opens. Double-clicking a
 * row or pressing the toolbar button opens DlgEditMajitelSpravce for the focused row, with the
 * shared dataset.
 */
using Syvafen.Fenix.OOU.UI.DevEx;
using DevExpress.XtraBars;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid.Views.Base;
using System;
using System.Windows.Forms;


namespace Syvafen.Fenix.OOU.UI
{
    public partial class FrmPrehledMajitelu : XtraForm
    {
        public FrmPrehledMajitelu()
        {
            InitializeComponent();
        }

        private void FrmPrehledMajitelu_Load(object sender, EventArgs e)
        {
            // Skipped in design mode, so the designer runs no data load.
            if (!DesignMode)
            {
                RefreshData();
            }
        }

        private void RefreshData()
        {
            dtmMajitelKonfig.NactiPrehledMajiteluSubjektu(dtsMajitelKonfig);
        }

        private void gridView1_DoubleClick(object sender, EventArgs e)
        {
            // The editor opens only when JePoziceRadku accepts the click location.
            if (gridView1.JePoziceRadku((e as MouseEventArgs).Location))
            {
                EditovatPolozku();
            }
        }

        private void tbEditovat_ItemClick(object sender, ItemClickEventArgs e)
        {
            EditovatPolozku();
        }

        private void EditovatPolozku()
        {
            // With no focused row, nothing opens.
            var row = (Business.DB.DtsMajitelKonfig.MajitelSubjektZmenaRow)gridView1.GetFocusedDataRow();
            if (row != null)
            {
                var dlg = new DlgEditMajitelSpravce();
                dlg.SetData(dtsMajitelKonfig, row);
                if (dlg.ShowDialog() == DialogResult.OK)
                {
                    // The whole dataset is reloaded, but only after OK.
                    RefreshData();
                }
            }
        }

    }
}
