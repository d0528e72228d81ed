/*
 * Modal picker of an agenda sheet. SetData reads all agenda sheets and narrows the list to one
 * application prefix. OK, Enter or a double-click then returns the focused row through VybranyAL.
 */
using System.Data;
using System.Windows.Forms;
using Syvafen.Fenix.OOU.Business.DB;

namespace Syvafen.Fenix.OOU.UI.SpolecneKlient
{
    /// <summary> Výběr agendového listu, když jich agenda má víc. </summary>
    public class DlgVyberAgendovyList : FrmSeznam
    {
        private readonly DtsAgendoveListy dtsAgendoveListy = new DtsAgendoveListy();
        private readonly DtmAgendoveListy dtmAgendoveListy = new DtmAgendoveListy();

        public DlgVyberAgendovyList()
        {
            this.Text = "Výběr agendového listu";
            this.StartPosition = FormStartPosition.CenterParent;
            PridejTlacitko("Storno", DialogResult.Cancel);
            this.AcceptButton = PridejTlacitko("OK", DialogResult.OK);
        }

        public void SetData(string prefixAplikace)
        {
            this.dtmAgendoveListy.NactiAgendoveListy(this.dtsAgendoveListy);
            // Single quotes are doubled so the prefix stays one literal in the filter expression:
            // A'B becomes 'A''B'. The filter is in place before NastavSeznam binds the table.
            this.seznamBindingSource.Filter = "prefix_aplikace = '" + prefixAplikace.Replace("'", "''") + "'";
            NastavSeznam(this.dtsAgendoveListy, "AgendoveListy", "prefix_modulu", "Modul", "nazev_AL", "Název AL", "nazev_apl", "Agenda");
        }

        public DataRow VybranyAL => VybranyRadek;

        protected override void OtevritRadek()
        {
            this.DialogResult = DialogResult.OK;
        }
    }
}
