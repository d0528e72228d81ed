/*
 * Edits one owner's contact-person subject row and lists that owner's agenda sheets. SetData must
 * be called before the form loads: it swaps in the caller's dataset and finds or creates the
 * owner's subject row with id_typ_subjektu 5, which the designer-bound editors edit through
 * spravceDataView. On Load the agenda sheets are read and any whose module prefix is not in the
 * licensed-module string are dropped. Double-clicking a sheet opens DlgEditAgendaSpravce and
 * reloads afterwards. Closing with OK clears the fields of the unchosen variants, requires phone
 * and email, then saves; a failed check cancels the close.
 */
using System;
using System.Windows.Forms;
using DevExpress.Data.Filtering;
using System.Collections.Generic;
using System.Data;
using DevExpress.XtraEditors;
using Syvafen.Fenix.OOU.Business.DB;
using Syvafen.Fenix.OOU.UI.DevEx;

namespace Syvafen.Fenix.OOU.UI
{
    public partial class DlgEditMajitelPoverenec : XtraForm
    {
        /// <summary>
        /// Owner row from SetData; its ico drives both filters and the new row's ico_majitel.
        /// </summary>
        private DtsMajitelKonfig.MajitelSubjektZmenaRow majitelMasterRow;
        private DtsMajitelKonfig.SubjektyDataTable subjektyDataTable;
        /// <summary>
        /// The single type-5 row being edited, set by SetPoverenecToForm; the Load handler and the
        /// OK path read it, so SetData must come first.
        /// </summary>
        private DtsMajitelKonfig.SubjektyRow spravceRow;

        public DlgEditMajitelPoverenec()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Rebinding to the caller's dataset makes edits land in the caller's Subjekty table, which
        /// is what ZapisDoDb later saves.
        /// </summary>
        public void SetData(DtsMajitelKonfig dts, DtsMajitelKonfig.MajitelSubjektZmenaRow masteRow)
        {
            dtsMajitelKonfig = dts;
            majitelMasterRow = masteRow;
            subjektyDataTable = dts.Subjekty;
            masterBindingSource.DataSource = dtsMajitelKonfig;
            spravceDataView.Table = subjektyDataTable;
            SetDataToForm();
        }

        private void SetDataToForm()
        {
            // For ico 12345678 this gives "ico = 12345678", so the header labels show only this
            // owner.
            masterBindingSource.Filter = "ico = " + majitelMasterRow.ico.ToString();

            SetPoverenecToForm();
        }

        private void SetPoverenecToForm()
        {
            // Replaces the designer filter "id_typ_subjektu = 1"; a Count of 0 means this owner
            // has no contact row yet.
            spravceDataView.RowFilter = "id_typ_subjektu = 5 AND ico_majitel = " + majitelMasterRow.ico.ToString();

            if (spravceDataView.Count == 0)
            {
                // The new row gets type 5 and the owner's ico so it passes the view filter, and id
                // 0 before it is added to the table.
                DtsMajitelKonfig.SubjektyRow row = (DtsMajitelKonfig.SubjektyRow)spravceDataView.AddNew().Row;
                row.ico_majitel = majitelMasterRow.ico;
                row.id_typ_subjektu = 5;
                row.id = 0;
                row.EndEdit();
                spravceDataView.Table.Rows.Add(row);
                spravceRow = row;
            }
            else
                spravceRow = (DtsMajitelKonfig.SubjektyRow)spravceDataView[0].Row;
        }

        private void ResetEnableProperty()
        {
            // A non-null kontakt_nazev_txt selects the legal-person item (true); a null one
            // selects the natural-person item.
            EnablePanelPoverenecTypPo(!spravceRow.Iskontakt_nazev_txtNull());
            rioPoverenecTypPo.EditValue = !spravceRow.Iskontakt_nazev_txtNull();
        }

        private void EnablePanelPoverenecTypPo(bool enable)
        {
            // The two modes exclude each other: the name box is enabled exactly when the
            // title/first/last name panel is disabled.
            lblPoverenecNazev.Enabled = txtPoverenecNazev.Enabled = enable;
            panelPoverenecFo.Enabled = !enable;
        }

        private bool ReakceNaStiskOk()
        {
            // Runs before validation so the checked and saved row no longer holds values from the
            // unchosen variant.
            FinishSpravceRow();

            if (!JsouVyplnenyPovinneAtributy())
            {
                return false;
            }

            if (!ZapisDoDb())
            {
                return false;
            }

            return true;
        }

        private bool JsouVyplnenyPovinneAtributy()
        {
            string chyby = "";

            // Phone and email must both be non-null and non-empty; missing either one shows the
            // message.
            if (spravceRow.Iskontakt_telefonNull() || string.IsNullOrEmpty(spravceRow.kontakt_telefon) ||
                spravceRow.Iskontakt_emailNull() || string.IsNullOrEmpty(spravceRow.kontakt_email))
            {
                chyby += "Doplňte kontaktní údaje na Pověřence.\n";
            }

            if (chyby.Length > 0)
            {
                MessageBox.Show(chyby, "Editace", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return false;
            }

            return true;
        }

        private void FinishSpravceRow()
        {
            // This selector is hidden and starts true, so the manually entered ico, name and
            // address are cleared; the editors are cleared too so their bindings cannot write the
            // old values back.
            if ((bool)rioSpravceJinyMajitel.EditValue)
            {
                spravceRow.Setico_txtNull();
                spravceRow.Setnazev_txtNull();
                spravceRow.Setadresa_txtNull();
                txtSpravceIco.EditValue = null;
                txtSpravceNazev.EditValue = null;
                txtSpravceAdresa.EditValue = null;
            }
            else
            {
                spravceRow.Setsubjekt_ico_majitelNull();
                cbMajitelJakoSpravce.EditValue = null;
            }

            // True means legal person: the person's title and names are cleared; false clears the
            // name text instead.
            if ((bool)rioPoverenecTypPo.EditValue)
            {
                spravceRow.Setkontakt_titulNull();
                spravceRow.Setkontakt_jmenoNull();
                spravceRow.Setkontakt_prijmeniNull();
                txtPoverenecTitul.EditValue = null;
                txtPoverenecJmeno.EditValue = null;
                txtPoverenecPrijmeni.EditValue = null;
            }
            else
            {
                spravceRow.Setkontakt_nazev_txtNull();
                txtPoverenecNazev.EditValue = null;
            }
        }

        private bool ZapisDoDb()
        {
            // Saves the owner row together with the whole Subjekty table; this method always
            // returns true, so OK fails only on validation.
            dtmMajitelKonfig.UlozKonfiguraciSubjektuMajitele(majitelMasterRow, subjektyDataTable);
            return true;
        }

        private void DlgEditMajitelPoverenec_Load(object sender, System.EventArgs e)
        {
            // Skips the database load in the designer, while ResetEnableProperty still runs.
            if (!base.DesignMode)
            {
                RefreshData();
            }
            ResetEnableProperty();
        }

        private void rioPoverenecTypPo_EditValueChanged(object sender, System.EventArgs e)
        {
            EnablePanelPoverenecTypPo((bool)rioPoverenecTypPo.EditValue);
        }

        private void gridView1_DoubleClick(object sender, System.EventArgs e)
        {
            if (gridView1.JePoziceRadku((e as MouseEventArgs).Location))
            {
                EditovatPolozku();
            }
        }

        private void EditovatPolozku()
        {
            // GetFocusedDataRow returns null when no row is focused, so nothing opens.
            var polozka = (DtsAgendoveListyKonfig.AgendoveListyRow)gridView1.GetFocusedDataRow();
            if (polozka != null)
            {
                var dlg = new DlgEditAgendaSpravce();
                dlg.SetData(dtsFenix, majitelMasterRow, dtsAgendoveListyKonfig, polozka);
                if (dlg.ShowDialog() == DialogResult.OK)
                {
                    RefreshData();
                }
            }
        }

        private void RefreshData()
        {
            var db = new DtmAgendoveListy();

            List<DataRow> seznamKSmazani = new List<DataRow>();

            // Contains is a substring test on this string, so a prefix also passes when it appears
            // inside a longer module name.
            string itemlist = db.GetLicensedModules();
            dtmAgendoveListyKonfig.NactiAgendoveListy(dtsAgendoveListyKonfig, majitelMasterRow);

            foreach (DtsAgendoveListyKonfig.AgendoveListyRow item in (dtsAgendoveListyKonfig.AgendoveListy as DataTable).Rows)
            {
                if (!itemlist.Contains(item.prefix_modulu))
                {
                    seznamKSmazani.Add(item);
                }
            }

            // Rows are collected first and removed afterwards because removing from Rows while
            // enumerating it throws; Remove drops them from the table without marking them
            // deleted.
            foreach (DataRow item in seznamKSmazani)
            {
                (dtsAgendoveListyKonfig.AgendoveListy as DataTable).Rows.Remove(item);
            }
        }

        private void DlgEditMajitelPoverenec_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Only the OK result is validated and saved; Cancel closes without checks.
            if (DialogResult == System.Windows.Forms.DialogResult.OK)
            {
                if (!ReakceNaStiskOk())
                {
                    e.Cancel = true;
                }
            }
        }


    }
}
