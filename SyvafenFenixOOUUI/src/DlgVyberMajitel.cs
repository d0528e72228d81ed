/*
 * Modal picker of an owner. The owner overview is read in the constructor. OK, Enter or a
 * double-click on a row closes the dialog with OK, and VybranyMajitel then gives the focused row.
 */
using System.Windows.Forms;
using Syvafen.Fenix.OOU.Business.DB;

namespace Syvafen.Fenix.OOU.UI
{
    /// <summary> Výběr majitele (správce) pro tisk agendového listu. </summary>
    public class DlgVyberMajitel : FrmSeznam
    {
        private readonly DtsMajitelKonfig dtsMajitelKonfig = new DtsMajitelKonfig();
        private readonly DtmMajitelKonfig dtmMajitelKonfig = new DtmMajitelKonfig();

        public DlgVyberMajitel()
        {
            this.Text = "Výběr majitele";
            this.StartPosition = FormStartPosition.CenterParent;
            // The data is read before NastavSeznam binds it, so the list is already filled when
            // the dialog first shows.
            this.dtmMajitelKonfig.NactiPrehledMajiteluSubjektu(this.dtsMajitelKonfig);
            NastavSeznam(this.dtsMajitelKonfig, "MajitelSubjektZmena", "ico", "IČ", "naz_org", "Název", "dic_ico", "DIČ");
            PridejTlacitko("Storno", DialogResult.Cancel);
            this.AcceptButton = PridejTlacitko("OK", DialogResult.OK);
        }

        public DtsMajitelKonfig.MajitelSubjektZmenaRow VybranyMajitel => (DtsMajitelKonfig.MajitelSubjektZmenaRow)VybranyRadek;

        protected override void OtevritRadek()
        {
            this.DialogResult = DialogResult.OK;
        }
    }
}
