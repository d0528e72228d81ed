/*
 * Lists owner settings and opens DlgEditMajitelPoverenec on the focused row, both from the
 * Editovat button and from a double-click. The overview is read when the form loads and read again
 * after the dialog closes with OK.
 */
using System;
using System.Windows.Forms;
using Syvafen.Fenix.OOU.Business.DB;

namespace Syvafen.Fenix.OOU.UI
{
    /// <summary> Přehled nastavení majitelů: pověřenec a agendové listy majitele (DlgEditMajitelPoverenec). </summary>
    public class FrmPrehledMajiteluAl : FrmSeznam
    {
        private readonly DtsMajitelKonfig dtsMajitelKonfig = new DtsMajitelKonfig();
        private readonly DtmMajitelKonfig dtmMajitelKonfig = new DtmMajitelKonfig();

        public FrmPrehledMajiteluAl()
        {
            this.Text = "Přehled nastavení majitelů";
            NastavSeznam(this.dtsMajitelKonfig, "MajitelSubjektZmena", "ico", "IČ", "naz_org", "Název", "dic_ico", "DIČ",
                "login_uziv", "Změnil", "datumcas_zmeny", "Datum změny");
            // The button goes through the same path as a double-click, so both edit the focused
            // row.
            PridejTlacitko("Editovat", DialogResult.None, (s, e) => OtevritRadek());
            this.Load += (s, e) => RefreshData();
        }

        private void RefreshData()
        {
            this.dtmMajitelKonfig.NactiPrehledMajiteluSubjektu(this.dtsMajitelKonfig);
        }

        protected override void OtevritRadek()
        {
            var row = (DtsMajitelKonfig.MajitelSubjektZmenaRow)VybranyRadek;
            // With no focused row, nothing opens.
            if (row != null)
            {
                var dlg = new DlgEditMajitelPoverenec();
                // The dialog works on this form's own dataset and row.
                dlg.SetData(this.dtsMajitelKonfig, row);
                // Any result other than OK leaves the list as it is.
                if (dlg.ShowDialog() == DialogResult.OK)
                {
                    RefreshData();
                }
            }
        }
    }
}
