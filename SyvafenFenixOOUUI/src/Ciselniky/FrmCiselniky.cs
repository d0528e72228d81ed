/*
 * Shows code lists in the shared FrmSeznam grid. FrmCiselnik binds the grid to one table of its
 * own DtsCiselniky and fills it through the subclass's NactiData when the form loads. Each
 * subclass passes only a title, the table name and field/caption pairs, and names the DtmCiselniky
 * method that reads its table. Only the legislation list turns editing on, and it saves through
 * DtmCiselniky before reading the table again.
 */
using System;
using System.Windows.Forms;
using Syvafen.Fenix.OOU.Business.DB;

namespace Syvafen.Fenix.OOU.UI.Ciselniky
{
    /// <summary> Číselník nad DtsCiselniky; načte se při otevření. </summary>
    public abstract class FrmCiselnik : FrmSeznam
    {
        protected readonly DtsCiselniky dtsCiselniky = new DtsCiselniky();
        protected readonly DtmCiselniky dtmCiselniky = new DtmCiselniky();

        /// <summary>
        /// polePopisky alternates field name and caption, so ("kod","Kód","nazev","Název") gives
        /// two columns.
        /// </summary>
        protected FrmCiselnik(string titulek, string tabulka, params string[] polePopisky)
        {
            this.Text = titulek;
            NastavSeznam(this.dtsCiselniky, tabulka, polePopisky);
            // Waiting for Load means the abstract NactiData runs only after every constructor,
            // including the subclass's, has finished.
            this.Load += (s, e) => NactiData();
        }

        protected abstract void NactiData();
    }

    public class FrmCisLegislativa : FrmCiselnik
    {
        public FrmCisLegislativa() : base("Legislativa", "CisLegislativa", "kod", "Kód", "nazev", "Název")
        {
            // FrmSeznam makes the grid read-only, and this list is the only one that turns editing
            // back on.
            this.gridView1.OptionsBehavior.Editable = true;
            PridejTlacitko("Uložit", DialogResult.None, btnUlozit_Click);
        }

        protected override void NactiData() => dtmCiselniky.NactiCisLegislativa(dtsCiselniky.CisLegislativa);

        private void btnUlozit_Click(object sender, EventArgs e)
        {
            // EndEdit commits the row still being edited into the table; without it the last
            // change would be missing from the update.
            this.seznamBindingSource.EndEdit();
            dtmCiselniky.UpdateCisLegislativa(dtsCiselniky);
            // Reading the table again shows it as stored after the update.
            NactiData();
        }
    }

    public class FrmCisPravniZaklad : FrmCiselnik
    {
        public FrmCisPravniZaklad() : base("Právní základ", "CisPravniZaklad", "id", "ID", "nazev", "Název") { }

        protected override void NactiData() => dtmCiselniky.NactiCisPravniZaklad(dtsCiselniky.CisPravniZaklad);
    }

    public class FrmCisKategorieOuZvlastni : FrmCiselnik
    {
        public FrmCisKategorieOuZvlastni() : base("Zvláštní kategorie osobních údajů", "CisKategorieOuZvlastni", "id", "ID", "nazev", "Název") { }

        protected override void NactiData() => dtmCiselniky.NactiCisKategorieOuZvlastni(dtsCiselniky.CisKategorieOuZvlastni);
    }

    public class FrmCisSubjektUdajuRole : FrmCiselnik
    {
        public FrmCisSubjektUdajuRole() : base("Role subjektů údajů", "CisSubjektUdajuRole", "nazev_role", "Role", "z_pohledu", "Z pohledu",
            "nazev_kategorie", "Kategorie", "popis_kategorie", "Popis kategorie", "prefix_aplikace", "Agenda", "nazev_apl", "Název agendy") { }

        protected override void NactiData() => dtmCiselniky.NactiCisSubjektUdajuRole(dtsCiselniky.CisSubjektUdajuRole);
    }

    public class FrmCisOsobniUdajeAtributy : FrmCiselnik
    {
        public FrmCisOsobniUdajeAtributy() : base("Atributy osobních údajů", "CisOsobniUdajeAtributy", "nazev_atribut", "Atribut",
            "nazev_kategorie", "Kategorie", "popis_kategorie", "Popis kategorie", "nazev_AL", "Agendový list") { }

        protected override void NactiData() => dtmCiselniky.NactiCisOsobniUdajeAtributy(dtsCiselniky.CisOsobniUdajeAtributy);
    }
}
