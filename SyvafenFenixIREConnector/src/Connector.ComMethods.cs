/*
 * Implements the COM operations of Connector: each looks up business records by ID or by login,
 * then opens a modal form, runs an OveritVIsir check or updates monitoring links in the database.
 * Only the two detail methods and the two Aktualizuj methods go through NeniInicializovano, which
 * shows a warning and blocks them until Initialized is true. The other methods skip that guard.
 * The Pro-Login methods turn a login into the IDs of its active PredplatitelNotifikaci records
 * using PredplatitelNotifikaciSeznam.DejSeznam, then act on each one. Lookups that return null are
 * reported in a message box together with a neutral return value.
 */
using Syvafen.Fenix.IRE.Business;
using Syvafen.Fenix.IRE.UI;
using Syvafen.Fenix.SpolecneKlient;
using Microsoft.VisualBasic;
using System.ComponentModel.Design;
using System.Windows.Forms;

namespace Syvafen.Fenix.IRE.Connector
{
    public partial class Connector
    {
        public void ZobrazZaznamySubjektu(string icoSubjektu, string rcSubjektu, string nazevSubjektu)
        {
            // ShowDialog leaves a form undisposed when it closes, so the using block releases this
            // one after the dialog returns.
            using (FrmWebSearcher frmWebSearcher = new FrmWebSearcher(icoSubjektu, rcSubjektu, nazevSubjektu))
            {
                frmWebSearcher.ShowDialog();
            }
        }

        /// <summary>
        /// Delegates unchanged to the base class. This class reads Initialized, which the guarded
        /// methods depend on, but never sets it.
        /// </summary>
        public override bool Initialize(string vgConnect, string vAppName, string vUserName)
        {
            return base.Initialize(vgConnect, vAppName, vUserName);
        }

        public void ZobrazDetailEkSubjektu(int idEkSubjektu)
        {
            // A false result means the connector is initialized; when it is true, the helper has
            // already shown its warning and the method does nothing.
            if (NeniInicializovano() == false)
            {
                EksubFx eksubFx = EksubFx.DejEksub(idEkSubjektu);
                // When DejEksub finds nothing, a warning naming the ID is shown instead of the
                // detail form.
                if ((eksubFx != null))
                {
                    FrmEkSubDetail frmEkSubDetail = new FrmEkSubDetail(eksubFx);
                    frmEkSubDetail.ShowDialog();
                }
                else
                {
                    Interaction.MsgBox("Pro zadané ID (" + idEkSubjektu + ") se nezdařilo získat platný ekonomický subjekt.", Microsoft.VisualBasic.MsgBoxStyle.Exclamation, "Pozor");
                }
            }
        }

        public void ZobrazDetailPlatcePohledavek(int idPlatcePohledavek)
        {
            if (NeniInicializovano() == false)
            {
                Dluznik dluznik = Dluznik.DejDluznika(idPlatcePohledavek);
                // A null result from DejDluznika gives a warning with the ID instead of the detail
                // form.
                if ((dluznik != null))
                {
                    FrmDluznikDetail frmDluznikDetail = new FrmDluznikDetail(dluznik);
                    frmDluznikDetail.ShowDialog();
                }
                else
                {
                    Interaction.MsgBox("Pro zadané ID (" + idPlatcePohledavek + ") se nezdařilo získat platného plátce pohledávek.", Microsoft.VisualBasic.MsgBoxStyle.Exclamation, "Pozor");
                }
            }
        }

        /// <summary>
        /// Aktualizuje stav zápisu subjektu v ISIR.
        /// </summary>
        public EStavIsir AktualizujStavEksubu(int idEkSubjektu)
        {
            // Starting at NEZJIŠTĚNO (-1) means both early exits, an uninitialized connector and
            // an unknown ID, return that value.
            EStavIsir Result_Vratit = EStavIsir.NEZJIŠTĚNO;
            if (NeniInicializovano())
                return Result_Vratit;

            EksubFx eksubFx = EksubFx.DejEksub(idEkSubjektu);
            if (eksubFx != null)
            {
                // The SledovanySubjekt is built from the record's Id with type Ek_subjekt. An Id
                // above 0 runs the check on it; an Id of 0 or less falls back to
                // eksubFx.OveritVIsir.
                SledovanySubjekt sledovanySubjekt = new SledovanySubjekt(eksubFx.Id, SledovanySubjekt.ETypExtSubjektu.Ek_subjekt);
                if (sledovanySubjekt != null)
                {
                    // The int result is cast to EStavIsir. An unlisted value such as 50 still
                    // casts and simply matches no named member.
                    if (sledovanySubjekt.Id > 0)
                        Result_Vratit = (EStavIsir)sledovanySubjekt.OveritVIsir();
                    else
                        Result_Vratit = (EStavIsir)eksubFx.OveritVIsir();
                }
                else
                {
                    Result_Vratit = (EStavIsir)eksubFx.OveritVIsir();
                }
            }
            else
            {
                Interaction.MsgBox("Pro zadané ID (" + idEkSubjektu + ") se nezdařilo získat platný ekonomický subjekt.", Microsoft.VisualBasic.MsgBoxStyle.Exclamation, "Pozor");
            }

            return Result_Vratit;
        }

        /// <summary>
        /// Aktualizuje stav zápisu plátce pohledávek v ISIR.
        /// </summary>
        public EStavIsir AktualizujStavPlatcePohledavek(int idPlatcePohledavek)
        {
            EStavIsir Result_Vratit = EStavIsir.NEZJIŠTĚNO;
            if (NeniInicializovano())
                return Result_Vratit;

            Dluznik dluznik = Dluznik.DejDluznika(idPlatcePohledavek);
            if (dluznik != null)
            {
                // Same choice as for the economic subject, but with type Plátce_poh: a positive
                // SledovanySubjekt.Id checks that object, otherwise the Dluznik itself is checked.
                SledovanySubjekt sledovanySubjekt = new SledovanySubjekt(dluznik.Id, SledovanySubjekt.ETypExtSubjektu.Plátce_poh);
                if (sledovanySubjekt != null)
                {
                    if (sledovanySubjekt.Id > 0)
                        Result_Vratit = (EStavIsir)sledovanySubjekt.OveritVIsir();
                    else
                        Result_Vratit = (EStavIsir)dluznik.OveritVIsir();
                }
                else
                {
                    Result_Vratit = (EStavIsir)dluznik.OveritVIsir();
                }
            }
            else
            {
                Interaction.MsgBox("Pro zadané ID (" + idPlatcePohledavek + ") se nezdařilo získat platného plátce pohledávek.", Microsoft.VisualBasic.MsgBoxStyle.Exclamation, "Pozor");
            }

            return Result_Vratit;
        }

        public bool PridejPlatcePohledavekDoSledSubjektu(ref int[] poleIdPlatcuPohledavek, int[] poleIdPredplatitelu)
        {
            // Result_Vratit is never changed, so the method returns true whenever it completes.
            bool Result_Vratit = true;

            // A null first array throws on Length; an empty one skips all work.
            if (poleIdPlatcuPohledavek.Length > 0)
            {
                Dluznik dluznikAktualni = null;
                SledovanySubjekt sledovanySubjektAktualni = null;

                // sber vybraných řádků dluzník
                // a přidej do sledované databáze

                for (int i = 0, loopTo = poleIdPlatcuPohledavek.Length - 1; i <= loopTo; i++)
                {
                    dluznikAktualni = new Dluznik(poleIdPlatcuPohledavek[i]);
                    if ((dluznikAktualni != null))
                    {
                        sledovanySubjektAktualni = new SledovanySubjekt(dluznikAktualni);
                        // This runs before the linking loop because that loop passes
                        // sledovanySubjektAktualni.Id to each PridatKPredplatiteli call.
                        sledovanySubjektAktualni.DbUlozNovyNeboNajdi();

                        // A null second array stores the subjects without linking them. Otherwise
                        // every subject is linked to every ID, so 3 payer IDs and 2 subscriber IDs
                        // make 6 PridatKPredplatiteli calls.
                        if ((poleIdPredplatitelu != null))
                        {
                            for (int j = 0, loopTo1 = poleIdPredplatitelu.Length - 1; j <= loopTo1; j++)
                                sledovanySubjektAktualni.PridatKPredplatiteli(poleIdPredplatitelu[j], sledovanySubjektAktualni.Id);
                        }
                    }
                }
            }
            return Result_Vratit;
        }

        public bool PridejPlatcePohledavekDoSledSubjektuProLogin(ref int[] poleIdPlatcuPohledavek, string loginUzivateleFenix)
        {
            bool Result_Vratit = true;

            // predplatitle pro uživatele
            PredplatitelNotifikaciSeznam predplatitele = PredplatitelNotifikaciSeznam.DejSeznam(PredplatitelNotifikaci.EStavPredplatitele.Aktivní, loginUzivateleFenix);
            // Only active PredplatitelNotifikaci records for the login count. With none, a warning
            // is shown and false is returned without touching any subject.
            if (predplatitele.Count > 0)
            {
                // Count - 1 + 1 equals Count, so 3 records give an array of length 3, filled in
                // list order.
                int[] poleIdPredplatitelu = new int[predplatitele.Count - 1 + 1];
                int i = 0;
                foreach (PredplatitelNotifikaci predplatitelAktualni in predplatitele)
                {
                    poleIdPredplatitelu[i] = predplatitelAktualni.Id;
                    i += 1;
                }

                // The result of the shared method is passed straight back, so this returns true
                // whenever that method completes.
                Result_Vratit = PridejPlatcePohledavekDoSledSubjektu(ref poleIdPlatcuPohledavek, poleIdPredplatitelu);
            }
            else
            {
                Interaction.MsgBox("Uživatel <" + loginUzivateleFenix + "> není přidružen žádnému předplatiteli notifikací", Microsoft.VisualBasic.MsgBoxStyle.Exclamation, "Upozornění");
                Result_Vratit = false;
            }

            return Result_Vratit;
        }

        public bool OdeberPlatcePohledavekZeSledSubjektuProLogin(ref int[] poleIdPlatcuPohledavek, string loginUzivateleFenix)
        {
            bool Result_Vratit = true;

            // predplatitle pro uživatele
            PredplatitelNotifikaciSeznam predplatitele = PredplatitelNotifikaciSeznam.DejSeznam(PredplatitelNotifikaci.EStavPredplatitele.Aktivní, loginUzivateleFenix);
            // With no active records for the login, a warning is shown and false is returned.
            // Otherwise the method returns true.
            if (predplatitele.Count > 0)
            {
                int[] poleIdPredplatitelu = new int[predplatitele.Count - 1 + 1];
                int i = 0;
                Dluznik dluznikAktualni = null;
                SledovanySubjekt sledovanySubjektAktualni = null;

                // The loops cover every pair of record and ID, so 2 active records and 3 payer IDs
                // make 6 VymazSledSubjektPredplatitele calls. A null payer array throws here only
                // when at least one record exists.
                foreach (PredplatitelNotifikaci predplatitelAktualni in predplatitele)
                {
                    for (int j = 0, loopTo = poleIdPlatcuPohledavek.Length - 1; j <= loopTo; j++)
                    {
                        // sber vybraných řádků dluzník
                        dluznikAktualni = new Dluznik(poleIdPlatcuPohledavek[j]);
                        if ((dluznikAktualni != null))
                        {
                            // The subject is looked up by Dluznik Id and type Plátce_poh, not
                            // saved first as in the add path. The link removed is the one between
                            // that subject Id and the current record's Id.
                            sledovanySubjektAktualni = new SledovanySubjekt(dluznikAktualni.Id, SledovanySubjekt.ETypExtSubjektu.Plátce_poh);
                            if ((sledovanySubjektAktualni != null))
                            {
                                SledovanySubjekt.VymazSledSubjektPredplatitele(sledovanySubjektAktualni.Id, predplatitelAktualni.Id);
                            }
                        }
                    }
                    poleIdPredplatitelu[i] = predplatitelAktualni.Id;
                    i += 1;
                }
            }
            else
            {
                Interaction.MsgBox("Uživatel <" + loginUzivateleFenix + "> není přidružen žádnému předplatiteli notifikací", Microsoft.VisualBasic.MsgBoxStyle.Exclamation, "Upozornění");
                Result_Vratit = false;
            }

            return Result_Vratit;
        }

        public void OveritHromadnePlatcePohledavek(ref int[] poleIdPlatcuPohledavek)
        {
            if ((poleIdPlatcuPohledavek != null))
            {
                if ((poleIdPlatcuPohledavek.Length > 0))
                {
                    // The form receives the caller's array and the type Plátce_poh.
                    frmHromadneOverovani frmHromadneOverovani = new frmHromadneOverovani(poleIdPlatcuPohledavek, SledovanySubjekt.ETypExtSubjektu.Plátce_poh);
                    frmHromadneOverovani.ShowDialog();
                }
            }
        }

        public int[] VyberPredplatitele()
        {
            // An empty array, never null, is returned when the dialog is cancelled or no row is
            // selected.
            int[] Result_Vratit = new int[0];

            frmVyberPredplatitele frmVyberPredplatitele = new frmVyberPredplatitele();
            frmVyberPredplatitele.ShowDialog();

            // Both the OK result and at least one selected row are required before any IDs are
            // read.
            if (frmVyberPredplatitele.DialogResult == DialogResult.OK & frmVyberPredplatitele.dgvPredplatitele.SelectedRows.Count > 0)
            {
                Result_Vratit = new int[frmVyberPredplatitele.dgvPredplatitele.SelectedRows.Count - 1 + 1];
                int i = 0;
                foreach (DataGridViewRow dataGridViewRow in frmVyberPredplatitele.dgvPredplatitele.SelectedRows)
                {
                    // Each selected row's DataBoundItem must be a PredplatitelNotifikaci, or this
                    // cast throws.
                    Result_Vratit[i] = ((PredplatitelNotifikaci)dataGridViewRow.DataBoundItem).Id;
                    i += 1;
                }
            }

            frmVyberPredplatitele = null;
            return Result_Vratit;
        }

        public int ZalozPredplatiteleProLogin(string loginUzivateleFenix)
        {
            int Result_Vratit = 0;

            // predplatitle pro uživatele
            PredplatitelNotifikaciSeznam predplatitele = PredplatitelNotifikaciSeznam.DejSeznam(PredplatitelNotifikaci.EStavPredplatitele.Aktivní, loginUzivateleFenix);
            // When the login already has active records, they are listed as "Nazev (Email)" lines
            // and the user must confirm before a new one is created.
            if (predplatitele.Count > 0)
            {
                string predplatiteleSeznam = "";
                foreach (PredplatitelNotifikaci predplatitelAktualni in predplatitele)
                    predplatiteleSeznam = predplatiteleSeznam + predplatitelAktualni.Nazev + " (" + predplatitelAktualni.Email + ")" + "\r\n";

                // DefaultButton2 makes No the default, so pressing Enter declines and 0 is
                // returned.
                if (Interaction.MsgBox("Pro login uživatele <" + loginUzivateleFenix + "> už existují předplatitelé:" + "\r\n\r\n" + predplatiteleSeznam + "\r\n" + "Opravdu chcete pro tento login založit dalšího předplatitele?", Microsoft.VisualBasic.MsgBoxStyle.Question | Microsoft.VisualBasic.MsgBoxStyle.YesNo | Microsoft.VisualBasic.MsgBoxStyle.DefaultButton2, "Pozor") == Microsoft.VisualBasic.MsgBoxResult.No)
                    return Result_Vratit;
            }

            frmPredplatitelNovy frmPredplatitelNovy = new frmPredplatitelNovy();
            frmPredplatitelNovy.NastavUzivateleFx(loginUzivateleFenix, frmPredplatitelNovy.cboUzivatelFenix);
            // The combo is preset to the login and then disabled, so the new record cannot be
            // assigned to another user.
            frmPredplatitelNovy.cboUzivatelFenix.Enabled = false;
            frmPredplatitelNovy.ShowDialog();

            // Any result other than OK leaves the return value at 0. Otherwise the form's
            // IdNovehoPredplatitele is returned.
            if (frmPredplatitelNovy.DialogResult == DialogResult.OK)
                Result_Vratit = frmPredplatitelNovy.IdNovehoPredplatitele;

            return Result_Vratit;
        }

        public void SpravovatPredplatiteleProLogin(string loginUzivatele)
        {
            // Opens the list form for this login as a centred modal dialog without a minimize
            // button.
            Form frmPredplotiteleNotifikaciSeznam = new FrmPredplatiteleNotifikaciProLoginSeznam(loginUzivatele);
            frmPredplotiteleNotifikaciSeznam.MinimizeBox = false;
            frmPredplotiteleNotifikaciSeznam.StartPosition = FormStartPosition.CenterScreen;

            frmPredplotiteleNotifikaciSeznam.ShowDialog();
        }



        public bool ZkontrolujExistenciPredplatiteleProLogin(string loginUzivateleFenix)
        {
            // Runs the same active-records query that gates the Pro-Login methods, so true here
            // means those methods will not stop at their warning.
            return PredplatitelNotifikaciSeznam.DejSeznam(PredplatitelNotifikaci.EStavPredplatitele.Aktivní, loginUzivateleFenix).Count > 0;
        }
    }
}
