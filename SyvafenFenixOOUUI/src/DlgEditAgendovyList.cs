/*
 * Edits one agenda-list record. SetData points the master-row view at the caller's table, filtered
 * to that row's id, and has dtmAgendoveListy load the related lookup tables into the form's own
 * dataset, which the grids are bound to. On Load, editability is set from the PriznakyAL flags.
 * Closing with OK runs the save path, and the close is cancelled if that path returns false.
 * Because the save uses MasterRow, SetData must run before the dialog closes with OK.
 */
using System;
using System.Windows.Forms;
using DevExpress.XtraEditors;

namespace Syvafen.Fenix.OOU.UI
{
    public partial class DlgEditAgendovyList : XtraForm
    {
        /// <summary>
        /// Created once in the constructor and returned by PriznakyAL, so callers set flags on this
        /// same object before the dialog loads. All flags default to false.
        /// </summary>
        DlgEditAgendovyList.PriznakyAgendovyList priznakyAL;

        private Business.DB.DtsAgendoveListy.AgendoveListyRow MasterRow { get; set; }

        public PriznakyAgendovyList PriznakyAL
        {
            get { return priznakyAL; }
            protected set { }
        }

        public DlgEditAgendovyList()
            : base()
        {
            InitializeComponent();

            priznakyAL = new DlgEditAgendovyList.PriznakyAgendovyList();
        }

        public void SetData(Business.DB.DtsAgendoveListy dts, Business.DB.DtsAgendoveListy.AgendoveListyRow masterRow)
        {
            MasterRow = masterRow;

            // Replaces the designer's binding to the form's own dataset, so the header labels and
            // master-bound editors show and edit the caller's row directly.
            dataViewMasterRow.Table = dts.AgendoveListy;
            // For an id of 42 this yields "IdAgendovyList = 42", leaving exactly that row for the
            // bound controls.
            dataViewMasterRow.RowFilter = "IdAgendovyList = " + masterRow.IdAgendovyList.ToString();

            dtmAgendoveListy.NactiDataEditaceAgendovehoListu(MasterRow, dtsAgendoveListy);
        }

        private void DlgEditAgendovyList_Load(object sender, EventArgs e)
        {
            // Everything is locked first and then unlocked per flag. If ZobrazitAL is false, the
            // whole form stays read-only. With ZobrazitAL and only EditovatAlPrijemce set, just
            // the recipients grid (gridView4) becomes editable. EditovatAlVse unlocks all fields,
            // including the three partial groups.
            NastavPristupPoliVse(false);

            if (priznakyAL.ZobrazitAL)
            {
                if (priznakyAL.EditovatAlZdroj)
                { NastavPristupPoliZdroj(priznakyAL.EditovatAlZdroj); }

                if (priznakyAL.EditovatAlPrijemce)
                { NastavPristupPoliPrijemce(priznakyAL.EditovatAlPrijemce); }

                if (priznakyAL.EditovatAlTechBezOpat)
                { NastavPristupPoliTechBezOpat(priznakyAL.EditovatAlTechBezOpat); }

                if (priznakyAL.EditovatAlVse)
                { NastavPristupPoliVse(priznakyAL.EditovatAlVse); }


            }

            this.Refresh();
        }

        /// <summary>
        /// Covers every grid and editor on the tab pages, then delegates the source, recipient and
        /// measures fields to their own setters.
        /// </summary>
        private void NastavPristupPoliVse(bool hodnota)
        {
            gridView6.OptionsBehavior.Editable = hodnota;
            gridView7.OptionsBehavior.Editable = hodnota;
            gridView8.OptionsBehavior.Editable = hodnota;

            gridView1.OptionsBehavior.Editable = hodnota;
            gridView2.OptionsBehavior.Editable = hodnota;
            gridView3.OptionsBehavior.Editable = hodnota;

            gridView9.OptionsBehavior.Editable = hodnota;

            memoDobaArchivace.Enabled = hodnota;
            chkJeOuZrozsudku.Enabled = hodnota;

            NastavPristupPoliZdroj(hodnota);
            NastavPristupPoliPrijemce(hodnota);
            NastavPristupPoliTechBezOpat(hodnota);
        }
        private void NastavPristupPoliZdroj(bool hodnota)
        {
            gridView5.OptionsBehavior.Editable = hodnota;
        }

        private void NastavPristupPoliPrijemce(bool hodnota)
        {
            gridView4.OptionsBehavior.Editable = hodnota;
        }

        private void NastavPristupPoliTechBezOpat(bool hodnota)
        {
            txtTechBezpOpatreni.Enabled = hodnota;
        }

        private void DlgEditAgendovyList_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Only an OK result triggers validation and saving. Cancel, or closing by the window
            // button, discards nothing explicitly and just closes.
            if (DialogResult == DialogResult.OK)
            {
                if (!ReakceNaStiskOk())
                {
                    e.Cancel = true;
                }
            }
        }

        /// <summary>
        /// reakce na stisk tlacitka ok - kontrola vyplnitelnosti atributu, ulozeni dat z formulare na vazby/do contextu
        /// </summary>
        /// <returns></returns>
        private bool ReakceNaStiskOk()
        {
            // Steps run in order, and the first false return skips the rest, so nothing is written
            // unless validation passes.
            FinishAndPrepareData();

            if (!JsouVyplnenyPovinneAtributy())
            { return false; }

            if (!ZapisDoDb())
            { return false; }

            return true;
        }

        private void FinishAndPrepareData()
        {
        }

        /// <summary>
        /// Všechny povinné atributy musí být vyplněné = nesmí mít hodnotu null
        /// </summary>
        /// <returns>true - pokud všechny atributy mají hodnotu</returns>
        private bool JsouVyplnenyPovinneAtributy()
        {
            return true;
        }

        private bool ZapisDoDb()
        {
            dtmAgendoveListy.UlozAgendovyList(MasterRow, dtsAgendoveListy);
            return true;
        }

        private void btnStorno_Click(object sender, EventArgs e)
        {

        }

        private void btnOk_Click(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Access flags read by the Load handler. A new instance has every flag false, which means
        /// read-only.
        /// </summary>
        public class PriznakyAgendovyList
        {
            public bool ZobrazitAL { get; set; }
            public bool EditovatAlVse { get; set; }
            public bool EditovatAlZdroj { get; set; }
            public bool EditovatAlPrijemce { get; set; }
            public bool EditovatAlTechBezOpat { get; set; }

            public PriznakyAgendovyList()
            { }
        }
    }
}
