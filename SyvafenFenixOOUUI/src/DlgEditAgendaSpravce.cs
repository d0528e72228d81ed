/*
 * Edits the controller row (id_typ_subjektu 1) and the processor row (id_typ_subjektu 2) of one
 * agenda list for one owner. SetData must be called before the form is shown. It points both
 * filtered views at the caller's SubjektyAgenda table, then finds or creates the two rows. On Load
 * the owner list is read, and the radio groups are set from which columns of those rows are null.
 * Radio changes switch which editors are enabled. When the dialog closes with OK, the columns of
 * the unchosen option are cleared, the rows are validated, and the table is handed to the save
 * call; a failed check cancels the close.
 */
using System;
using System.Windows.Forms;
using Syvafen.Fenix.OOU.Business.DB;

namespace Syvafen.Fenix.OOU.UI {
  public partial class DlgEditAgendaSpravce : DevExpress.XtraEditors.XtraForm {
    /// <summary>
    /// Owner row whose ico filters the owner label and both subject views.
    /// </summary>
    private DtsMajitelKonfig.MajitelSubjektZmenaRow majitelRow;
    /// <summary>
    /// Table shared by spravceDataView and zpracovatelDataView, and passed whole to the save call.
    /// </summary>
    private DtsAgendoveListyKonfig.SubjektyAgendaDataTable subjektyAgendaDataTable;
    /// <summary>
    /// Controller row found or created by SetSpravceToForm; cleared, validated and read by the OK
    /// path.
    /// </summary>
    private DtsAgendoveListyKonfig.SubjektyAgendaRow spravceRow;
    private DtsAgendoveListyKonfig.SubjektyAgendaRow zpracovatelRow;
    private DtsAgendoveListyKonfig.AgendoveListyRow agendoveListyKonfigRow;

    public DlgEditAgendaSpravce() {
      InitializeComponent();
    }

    /// <summary>
    /// Load and ResetEnableProperty read the fields set here, so this must run before the form is
    /// shown.
    /// </summary>
    public void SetData(DtsFenix dts, DtsMajitelKonfig.MajitelSubjektZmenaRow majitelSubjektRow,
              DtsAgendoveListyKonfig dtsAL, DtsAgendoveListyKonfig.AgendoveListyRow aALRow) {
      majitelRow = majitelSubjektRow;
      dtsAgendoveListyKonfig = dtsAL;
      subjektyAgendaDataTable = dtsAL.SubjektyAgenda;
      agendoveListyKonfigRow = aALRow;
      masterBindingSource.DataSource = dtsAL;
      spravceDataView.Table = subjektyAgendaDataTable;
      zpracovatelDataView.Table = subjektyAgendaDataTable;
      SetDataToForm();
    }

    private void SetDataToForm() {
      // With IdAgendovyList 7 this gives "IdAgendovyList = 7"; the owner filter is built the same
      // way from ico.
      masterBindingSource.Filter = "IdAgendovyList = " + agendoveListyKonfigRow.IdAgendovyList;
      majitelBindingSource.Filter = "ico = " + majitelRow.ico;
      SetSpravceToForm();
      SetZpracovatelToForm();
    }

    private void SetSpravceToForm() {
      // This replaces the designer's plain type filter. For ico 12345 and list 7 it reads
      // "id_typ_subjektu = 1 AND ico_majitel = 12345 AND id_agendovy_list = 7".
      spravceDataView.RowFilter = "id_typ_subjektu = 1 AND ico_majitel = " + majitelRow.ico +
                      " AND id_agendovy_list = " + agendoveListyKonfigRow.IdAgendovyList;
      // With no match, a new row gets the list id, the owner ico, type 1 and id 0 and is added to
      // the table, so it passes the filter and the bound editors show it.
      if (spravceDataView.Count == 0) {
        DtsAgendoveListyKonfig.SubjektyAgendaRow spravceRow = (DtsAgendoveListyKonfig.SubjektyAgendaRow)
                this.spravceDataView.AddNew().Row;
        spravceRow.id_agendovy_list = agendoveListyKonfigRow.IdAgendovyList;
        spravceRow.ico_majitel = majitelRow.ico;
        spravceRow.id_typ_subjektu = 1;
        spravceRow.id = 0;
        spravceRow.EndEdit();
        spravceDataView.Table.Rows.Add(spravceRow);
        this.spravceRow = spravceRow;
      }
      else {
        // If several rows match, only the first is used.
        this.spravceRow = (DtsAgendoveListyKonfig.SubjektyAgendaRow)spravceDataView[0].Row;
      }
    }

    private void SetZpracovatelToForm() {
      zpracovatelDataView.RowFilter = "id_typ_subjektu = 2 AND ico_majitel = " + majitelRow.ico +
                      " AND id_agendovy_list = " + agendoveListyKonfigRow.IdAgendovyList;
      if (zpracovatelDataView.Count == 0) {
        DtsAgendoveListyKonfig.SubjektyAgendaRow zpracovatelRow = (DtsAgendoveListyKonfig.SubjektyAgendaRow)
                this.zpracovatelDataView.AddNew().Row;
        zpracovatelRow.id_agendovy_list = agendoveListyKonfigRow.IdAgendovyList;
        zpracovatelRow.ico_majitel = majitelRow.ico;
        zpracovatelRow.id_typ_subjektu = 2;
        zpracovatelRow.id = 0;
        zpracovatelRow.EndEdit();
        zpracovatelDataView.Table.Rows.Add(zpracovatelRow);
        this.zpracovatelRow = zpracovatelRow;
      }
      else {
        this.zpracovatelRow = (DtsAgendoveListyKonfig.SubjektyAgendaRow)zpracovatelDataView[0].Row;
      }
    }

    /// <summary>
    /// The radio choices come from null columns. A filled subjekt_ico_majitel selects the owner
    /// option, and a filled kontakt_nazev_txt selects the legal-person option. A freshly created
    /// row therefore starts on manual entry with a natural-person contact.
    /// </summary>
    private void ResetEnableProperty() {
      this.EnablePanelSpravceJinyMajitel(!spravceRow.Issubjekt_ico_majitelNull());
      this.rioSpravceJinyMajitel.EditValue = !spravceRow.Issubjekt_ico_majitelNull();
      this.EnablePanelPoverenecTypPo(!spravceRow.Iskontakt_nazev_txtNull());
      this.rioPoverenecTypPo.EditValue = !spravceRow.Iskontakt_nazev_txtNull();

      this.EnablePanelZpracovatelJinyMajitel(!zpracovatelRow.Issubjekt_ico_majitelNull());
      this.rioZpracovatelJinyMajitel.EditValue = !zpracovatelRow.Issubjekt_ico_majitelNull();
    }

    /// <summary>
    /// The value true (legal person) enables the name editor and disables the first-name/surname
    /// panel.
    /// </summary>
    private void EnablePanelPoverenecTypPo(bool enable) {
      this.lblPoverenecNazev.Enabled = this.txtPoverenecNazev.Enabled = enable;
      this.panelPoverenecFo.Enabled = !enable;
    }
    /// <summary>
    /// The value true enables the owner lookup and disables the manual-entry group; the processor
    /// variant below works the same way.
    /// </summary>
    private void EnablePanelSpravceJinyMajitel(bool enable) {
      this.cbMajitelJakoSpravce.Enabled = enable;
      this.gbUdajeSpravceRucne.Enabled = !enable;
    }
    private void EnablePanelZpracovatelJinyMajitel(bool enable) {
      this.cbMajitelJakoZpracovatel.Enabled = enable;
      this.gbUdajeZpracovateleRucne.Enabled = !enable;
    }

    /// <summary>
    /// Cleanup runs first so that validation sees only the chosen option's columns. A false result
    /// keeps the dialog open.
    /// </summary>
    private bool ReakceNaStiskOk() {
      FinishSpravceRow();
      if (!JsouVyplnenyPovinneAtributy())
        return false;
      if (!ZapisDoDb())
        return false;
      return true;
    }

    /// <summary>
    /// All messages are collected and shown in one box; an ico_txt of 0 counts as missing.
    /// </summary>
    private bool JsouVyplnenyPovinneAtributy() {
      string s = "";
      if (((bool)this.rioSpravceJinyMajitel.EditValue) && spravceRow.Issubjekt_ico_majitelNull())
        s = "Vyberte správce osobních údajů.\n";
      if (!((bool)this.rioSpravceJinyMajitel.EditValue)) {
        if (spravceRow.Isico_txtNull() || spravceRow.ico_txt == 0 ||
            spravceRow.Isnazev_txtNull() || string.IsNullOrEmpty(spravceRow.nazev_txt) ||
            spravceRow.Isadresa_txtNull() || string.IsNullOrEmpty(spravceRow.adresa_txt))
          s += "Doplňte údaje o správci osobních údajů.\n";
      }
      if (((bool)this.rioZpracovatelJinyMajitel.EditValue) && zpracovatelRow.Issubjekt_ico_majitelNull())
        s += "Vyberte zpracovatele osobních údajů.\n";
      if (!((bool)this.rioZpracovatelJinyMajitel.EditValue)) {
        if (zpracovatelRow.Isico_txtNull() || zpracovatelRow.ico_txt == 0 ||
            zpracovatelRow.Isnazev_txtNull() || string.IsNullOrEmpty(zpracovatelRow.nazev_txt) ||
            zpracovatelRow.Isadresa_txtNull() || string.IsNullOrEmpty(zpracovatelRow.adresa_txt))
          s += "Doplňte údaje o zpracovateli osobních údajů.\n";
      }
      if (s.Length > 0) {
        MessageBox.Show(s, "Editace", MessageBoxButtons.OK, MessageBoxIcon.Error);
        return false;
      }
      return true;
    }

    /// <summary>
    /// Nulls the columns of each unchosen option in both rows and in the matching editors, so only
    /// the selected data reaches the save call.
    /// </summary>
    private void FinishSpravceRow() {
      if ((bool)this.rioSpravceJinyMajitel.EditValue) {
        spravceRow.Setico_txtNull();
        spravceRow.Setnazev_txtNull();
        spravceRow.Setadresa_txtNull();
        this.txtSpravceIco.EditValue = null;
        this.txtSpravceNazev.EditValue = null;
        this.txtSpravceAdresa.EditValue = null;
      }
      else {
        spravceRow.Setsubjekt_ico_majitelNull();
        cbMajitelJakoSpravce.EditValue = null;
      }

      if ((bool)this.rioPoverenecTypPo.EditValue) {
        spravceRow.Setkontakt_titulNull();
        spravceRow.Setkontakt_jmenoNull();
        spravceRow.Setkontakt_prijmeniNull();
        this.txtPoverenecTitul.EditValue = null;
        this.txtPoverenecJmeno.EditValue = null;
        this.txtPoverenecPrijmeni.EditValue = null;
      }
      else {
        spravceRow.Setkontakt_nazev_txtNull();
        this.txtPoverenecNazev.EditValue = null;
      }

      if ((bool)this.rioZpracovatelJinyMajitel.EditValue) {
        zpracovatelRow.Setico_txtNull();
        zpracovatelRow.Setnazev_txtNull();
        zpracovatelRow.Setadresa_txtNull();
        this.txtZpracovatelIco.EditValue = null;
        this.txtZpracovatelNazev.EditValue = null;
        this.txtZpracovatelAdresa.EditValue = null;
      }
      else {
        zpracovatelRow.Setsubjekt_ico_majitelNull();
        cbMajitelJakoZpracovatel.EditValue = null;
      }
    }

    /// <summary>
    /// Returns true once the call completes; any exception from the save escapes through
    /// FormClosing.
    /// </summary>
    private bool ZapisDoDb() {
      this.dtmAgendoveListyKonfig.UlozKonfiguraciSubjektyAgendaMajitel(this.agendoveListyKonfigRow, this.subjektyAgendaDataTable);
      return true;
    }

    #region Reakce na udalosti

    /// <summary>
    /// The owner list loaded here feeds the owner label and both lookups. The enable state is reset
    /// afterwards.
    /// </summary>
    private void DlgEditAgendaSpravce_Load(object sender, EventArgs e) {
      this.Text += " [" + agendoveListyKonfigRow.prefix_modulu + " " + agendoveListyKonfigRow.nazev_al + "]";
      if (!this.DesignMode)
        this.dtmFenix.NactiPrehledMajitelu(this.dtsFenix.Majitel);
      ResetEnableProperty();
    }

    private void rioPoverenecTypPo_EditValueChanged(object sender, EventArgs e) {
      this.EnablePanelPoverenecTypPo((bool)this.rioPoverenecTypPo.EditValue);
    }

    private void rioSpravceJinyMajitel_EditValueChanged(object sender, EventArgs e) {
      this.EnablePanelSpravceJinyMajitel((bool)this.rioSpravceJinyMajitel.EditValue);
    }

    private void rioZpracovatelJinyMajitel_EditValueChanged(object sender, EventArgs e) {
      this.EnablePanelZpracovatelJinyMajitel((bool)this.rioZpracovatelJinyMajitel.EditValue);
    }

    /// <summary>
    /// Only an OK close is checked; Zrušit closes without validating or saving.
    /// </summary>
    private void DlgEditAgendaSpravce_FormClosing(object sender, FormClosingEventArgs e) {
      if (this.DialogResult == DialogResult.OK)
        if (!ReakceNaStiskOk())
          e.Cancel = true;
    }

    #endregion

  }
}
