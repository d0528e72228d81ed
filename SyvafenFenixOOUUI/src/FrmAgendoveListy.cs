/*
 * Shows agenda sheets in a read-only grid, limited to the modules returned by GetLicensedModules.
 * The form's single DtsAgendoveListy instance is shared by the binding source, the reload in
 * RefreshData and the edit dialog, so a reload after a saved edit shows up in the grid at once. On
 * load the binding source is pointed at that instance and filtered, and only then is the data
 * loaded. The row context menu and double-clicks on data rows lead to EditovatPolozku, which sets
 * the dialog's flags from the user's permission codes. The "Tisk" item looks up the data
 * controller and calls the report.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using Syvafen.Fenix.OOU.Business;
using Syvafen.Fenix.OOU.Business.DB;
using Syvafen.Fenix.OOU.UI.DevEx;
using DevExpress.XtraEditors;

namespace Syvafen.Fenix.OOU.UI
{
    /// <summary>
    /// Lists the licensed agenda sheets; a row's context menu or a double-click opens the edit
    /// dialog with flags set from the user's permissions, or prints the sheet for a data
    /// controller.
    /// </summary>
    public class FrmAgendoveListy : DevExpress.XtraEditors.XtraForm
    {
        private IContainer components;
        private DevExpress.XtraGrid.GridControl gridControl1;
        private DevExpress.XtraGrid.Views.Grid.GridView gridView1;
        /// <summary>
        /// Sits between the grid and the AgendoveListy table; it holds the licensed-module filter
        /// set in the Load handler.
        /// </summary>
        private BindingSource agendoveListyBindingSource;
        /// <summary>
        /// Filled by RefreshData and handed to the edit dialog, so both work on the same rows.
        /// </summary>
        private DtsAgendoveListy dtsAgendoveListy;
        /// <summary>
        /// Created with the components container, so it is disposed along with the form.
        /// </summary>
        private DtmAgendoveListy dtmAgendoveListy;
        private DevExpress.XtraGrid.Columns.GridColumn colIdAgendovyList;
        /// <summary>
        /// Designer leaves this column hidden, but the print action still reads prefix_aplikace and
        /// nazev_apl from the row itself.
        /// </summary>
        private DevExpress.XtraGrid.Columns.GridColumn colprefix_aplikace;
        private DevExpress.XtraGrid.Columns.GridColumn colnazev_apl;
        private DevExpress.XtraGrid.Columns.GridColumn colje_ou_z_rozsudku;
        private DevExpress.XtraGrid.Columns.GridColumn coldoba_archivace;
        private DevExpress.XtraGrid.Columns.GridColumn colid_uzivatel;
        private DevExpress.XtraGrid.Columns.GridColumn collogin_uziv;
        private DevExpress.XtraGrid.Columns.GridColumn coldatumcas_zmeny;
        private DevExpress.XtraGrid.Columns.GridColumn coltech_bezpecnost_opatreni;
        private DevExpress.XtraGrid.Columns.GridColumn colprefix_modulu;
        private DevExpress.XtraGrid.Columns.GridColumn colnazev_AL;

        public FrmAgendoveListy()
        {
            // Besides building the controls, this wires the Load, ShowGridMenu and DoubleClick
            // handlers.
            InitializeComponent();
        }

        private void FrmAgendoveListy_Load(object sender, EventArgs e)
        {
            string licensedModules = string.Empty;

            // The designer bound this source to the DataSet type only, so it must point at the
            // live instance before the filter and the load take effect.
            this.agendoveListyBindingSource.DataSource = this.dtsAgendoveListy;
            this.agendoveListyBindingSource.DataMember = "AgendoveListy";

            // For example, a result of "('AB','CD')" has 11 characters and is used as is. A result
            // of two characters or fewer, such as "()", is replaced below so that the filter stays
            // valid.
            licensedModules = this.dtmAgendoveListy.GetLicensedModules();

            // The filter is spliced in raw after "IN", so GetLicensedModules must return a
            // parenthesised, quoted list in DataView filter syntax; anything else makes the
            // assignment throw.
            this.agendoveListyBindingSource.Filter = "prefix_modulu IN " + (licensedModules.Length > 2 ? licensedModules : "('')");

            // Runs after the filter is set, so the loaded rows are filtered as soon as they
            // arrive.
            this.RefreshData();

        }

        private void gridView1_ShowGridMenu(object sender, DevExpress.XtraGrid.Views.Grid.GridMenuEventArgs e)
        {
            // One variable is reused for both items; each Add stores the item just built.
            DevExpress.Utils.Menu.DXMenuItem menuItem;

            if (e.MenuType == DevExpress.XtraGrid.Views.Grid.GridMenuType.Row)
            {
                // Only row menus are replaced; column and footer menus keep the grid's defaults.
                e.Menu.Items.Clear();


                // Shares its path with a double-click: both end in EditovatPolozku.
                menuItem = new DevExpress.Utils.Menu.DXMenuItem("Opravit", OnEditRowClick);
                e.Menu.Items.Add(menuItem);

                menuItem = new DevExpress.Utils.Menu.DXMenuItem("Tisk", OnTiskRowClick);
                // Draws a separator in the menu above the print item.
                menuItem.BeginGroup = true;
                e.Menu.Items.Add(menuItem);
            }
        }


        private void OnTiskRowClick(object sender, EventArgs e)
        {
            // Both the print and edit actions use the focused row, which the right-click that
            // opened the menu has already set.
            DtsAgendoveListy.AgendoveListyRow dadwkRow = (DtsAgendoveListy.AgendoveListyRow)this.gridView1.GetFocusedDataRow();

            // With no focused data row, for example in an empty grid, nothing is looked up or
            // printed.
            if (dadwkRow == null)
            {
                return;
            }

            DtsMajitelKonfig.MajitelSubjektZmenaRow majitelSubjektZmenaRow = null;

            // A new DataSet is filled on every print, so controller data is not cached between
            // prints.
            DtsMajitelKonfig dtsMajitelKonfig = new DtsMajitelKonfig();

            DtmMajitelKonfig dtmMajitelKonfig = new DtmMajitelKonfig();

            dtmMajitelKonfig.NactiPrehledMajiteluSubjektu(dtsMajitelKonfig);

            // The count checked below is taken from MajitelSubjektZmena after both calls, using
            // the row's agenda prefix rather than its module prefix.
            dtmMajitelKonfig.FiltrLicenceMajitelModul(dtsMajitelKonfig, dadwkRow.prefix_aplikace);

            // With exactly one controller licensed for this agenda it is used without asking; with
            // none or several the user chooses.
            if (dtsMajitelKonfig.MajitelSubjektZmena.Count == 1)
            {
                majitelSubjektZmenaRow = (DtsMajitelKonfig.MajitelSubjektZmenaRow)dtsMajitelKonfig.MajitelSubjektZmena.Rows[0];
            }
            else
            {
                // The dialog is given no data here and returns its own selection through
                // VybranyMajitel.
                DlgVyberMajitel dialog = new DlgVyberMajitel();


                if (dialog.ShowDialog() == DialogResult.OK)
                {
                    majitelSubjektZmenaRow = (DtsMajitelKonfig.MajitelSubjektZmenaRow)dialog.VybranyMajitel;
                }

            }

            // If the dialog is cancelled the report is still called, with a null controller row.
            Reports.Reports.UkazAgendovyListRTF(majitelSubjektZmenaRow, dadwkRow, dadwkRow.nazev_apl);


        }


        private void OnEditRowClick(object sender, EventArgs e)
        {
            EditovatPolozku();
        }

        /// <summary>
        /// Checks the user's permission codes, sets the dialog's PriznakyAL flags, and opens the
        /// dialog on the focused row. It is shared by the menu item and by double-click.
        /// </summary>
        private void EditovatPolozku()
        {

            //přídání priznaky pro opravneni  

            DtsAgendoveListy.AgendoveListyRow dadwkRow = (DtsAgendoveListy.AgendoveListyRow)this.gridView1.GetFocusedDataRow();

            if (dadwkRow != null)
            {
                DlgEditAgendovyListNew dialog = new DlgEditAgendovyListNew();

                // 503 grants full editing and takes precedence over 501, which grants view-only;
                // if neither is held, ZobrazitAL stays false unless 504, 505 or 506 is present.
                if (FenixClient.Instance.PridelenaOpravneni.DejPrideleneOpravneni("503"))
                {
                    dialog.PriznakyAL.ZobrazitAL = true;
                    dialog.PriznakyAL.EditovatAlVse = true;
                }
                else if (FenixClient.Instance.PridelenaOpravneni.DejPrideleneOpravneni("501"))
                {
                    dialog.PriznakyAL.ZobrazitAL = true;
                    dialog.PriznakyAL.EditovatAlVse = false;
                }

                // Each of 504, 505 and 506 adds one editable section and also turns on viewing, so
                // holding any one of them is enough to open the dialog.
                if (FenixClient.Instance.PridelenaOpravneni.DejPrideleneOpravneni("504"))
                {
                    if (!dialog.PriznakyAL.ZobrazitAL)
                    {
                        dialog.PriznakyAL.ZobrazitAL = true;
                    }
                    dialog.PriznakyAL.EditovatAlZdroj = true;
                }
                // Example: a user holding 501 and 505 gets ZobrazitAL true, EditovatAlVse false
                // and EditovatAlPrijemce true, so the dialog opens with only the recipients part
                // editable.
                if (FenixClient.Instance.PridelenaOpravneni.DejPrideleneOpravneni("505"))
                {
                    if (!dialog.PriznakyAL.ZobrazitAL)
                    {
                        dialog.PriznakyAL.ZobrazitAL = true;
                    }
                    dialog.PriznakyAL.EditovatAlPrijemce = true;
                }
                if (FenixClient.Instance.PridelenaOpravneni.DejPrideleneOpravneni("506"))
                {
                    if (!dialog.PriznakyAL.ZobrazitAL)
                    {
                        dialog.PriznakyAL.ZobrazitAL = true;
                    }
                    dialog.PriznakyAL.EditovatAlTechBezOpat = true;
                }


                // Without any of the checked permissions the dialog is never shown and only a
                // warning appears.
                if (dialog.PriznakyAL.ZobrazitAL)
                {
                    // The dialog receives the form's own DataSet together with the row, so it
                    // works on the same instance the grid is bound to.
                    dialog.SetData(this.dtsAgendoveListy, dadwkRow);

                    if (dialog.ShowDialog() == DialogResult.OK)
                    {
                        // Reloading only after OK keeps the grid unchanged when the edit is
                        // cancelled.
                        this.RefreshData();
                    }
                }
                else
                {
                    // Reached when the user holds none of 501, 503, 504, 505 or 506.
                    MessageBox.Show("Uživatel nemá nastavena oprávnění pro editaci/prohlížení agnedového listu!",
                                    "Ochrana osobních údajů", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }

        /// <summary>
        /// Reloads the sheets into the shared DataSet, so the grid and the binding filter pick up
        /// the new rows.
        /// </summary>
        private void RefreshData()
        {
            // Called once on load and again after each edit confirmed with OK.
            this.dtmAgendoveListy.NactiAgendoveListy(this.dtsAgendoveListy);
        }

        private void gridView1_DoubleClick(object sender, EventArgs e)
        {
            // Double-clicks on headers, the auto-filter row or empty space are ignored; only a hit
            // on a data row opens editing.
            if (gridView1.JePoziceRadku((e as MouseEventArgs).Location) == true)
            {
                // Uses the same permission checks and dialog as the "Opravit" menu item.
                EditovatPolozku();
            }

        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                // The container owns the binding source and dtmAgendoveListy, so both are released
                // here.
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Only the columns with Visible set to true are shown, in VisibleIndex order. ID, Agenda,
        /// Název and ID Uživatele stay hidden but remain in the bound rows. Editable is false and
        /// the auto-filter row is on, so changes go only through the dialog. The change time is
        /// displayed as day.month.year hours:minutes.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.gridControl1 = new DevExpress.XtraGrid.GridControl();
            this.agendoveListyBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.gridView1 = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colIdAgendovyList = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colprefix_modulu = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colnazev_AL = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colprefix_aplikace = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colnazev_apl = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colje_ou_z_rozsudku = new DevExpress.XtraGrid.Columns.GridColumn();
            this.coldoba_archivace = new DevExpress.XtraGrid.Columns.GridColumn();
            this.coltech_bezpecnost_opatreni = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colid_uzivatel = new DevExpress.XtraGrid.Columns.GridColumn();
            this.collogin_uziv = new DevExpress.XtraGrid.Columns.GridColumn();
            this.coldatumcas_zmeny = new DevExpress.XtraGrid.Columns.GridColumn();
            this.dtsAgendoveListy = new Syvafen.Fenix.OOU.Business.DB.DtsAgendoveListy();
            this.dtmAgendoveListy = new Syvafen.Fenix.OOU.Business.DB.DtmAgendoveListy(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.gridControl1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.agendoveListyBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtsAgendoveListy)).BeginInit();
            this.SuspendLayout();
            // 
            // gridControl1
            // 
            this.gridControl1.DataSource = this.agendoveListyBindingSource;
            this.gridControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.gridControl1.Location = new System.Drawing.Point(0, 0);
            this.gridControl1.MainView = this.gridView1;
            this.gridControl1.Name = "gridControl1";
            this.gridControl1.Size = new System.Drawing.Size(782, 450);
            this.gridControl1.TabIndex = 0;
            this.gridControl1.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gridView1});
            // 
            // agendoveListyBindingSource
            // 
            this.agendoveListyBindingSource.DataMember = "AgendoveListy";
            this.agendoveListyBindingSource.DataSource = typeof(Syvafen.Fenix.OOU.Business.DB.DtsAgendoveListy);
            this.agendoveListyBindingSource.Filter = "";
            // 
            // gridView1
            // 
            this.gridView1.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colIdAgendovyList,
            this.colprefix_modulu,
            this.colnazev_AL,
            this.colprefix_aplikace,
            this.colnazev_apl,
            this.colje_ou_z_rozsudku,
            this.coldoba_archivace,
            this.coltech_bezpecnost_opatreni,
            this.colid_uzivatel,
            this.collogin_uziv,
            this.coldatumcas_zmeny});
            this.gridView1.GridControl = this.gridControl1;
            this.gridView1.Name = "gridView1";
            this.gridView1.OptionsBehavior.Editable = false;
            this.gridView1.OptionsView.ShowAutoFilterRow = true;
            this.gridView1.ShowGridMenu += new DevExpress.XtraGrid.Views.Grid.GridMenuEventHandler(this.gridView1_ShowGridMenu);
            this.gridView1.DoubleClick += new System.EventHandler(this.gridView1_DoubleClick);
            // 
            // colIdAgendovyList
            // 
            this.colIdAgendovyList.Caption = "ID";
            this.colIdAgendovyList.FieldName = "IdAgendovyList";
            this.colIdAgendovyList.Name = "colIdAgendovyList";
            // 
            // colprefix_modulu
            // 
            this.colprefix_modulu.Caption = "Modul";
            this.colprefix_modulu.FieldName = "prefix_modulu";
            this.colprefix_modulu.Name = "colprefix_modulu";
            this.colprefix_modulu.Visible = true;
            this.colprefix_modulu.VisibleIndex = 0;
            this.colprefix_modulu.Width = 55;
            // 
            // colnazev_AL
            // 
            this.colnazev_AL.Caption = "Název AL";
            this.colnazev_AL.FieldName = "nazev_AL";
            this.colnazev_AL.Name = "colnazev_AL";
            this.colnazev_AL.Visible = true;
            this.colnazev_AL.VisibleIndex = 1;
            this.colnazev_AL.Width = 104;
            // 
            // colprefix_aplikace
            // 
            this.colprefix_aplikace.Caption = "Agenda";
            this.colprefix_aplikace.FieldName = "prefix_aplikace";
            this.colprefix_aplikace.Name = "colprefix_aplikace";
            this.colprefix_aplikace.Width = 62;
            // 
            // colnazev_apl
            // 
            this.colnazev_apl.Caption = "Název";
            this.colnazev_apl.FieldName = "nazev_apl";
            this.colnazev_apl.Name = "colnazev_apl";
            // 
            // colje_ou_z_rozsudku
            // 
            this.colje_ou_z_rozsudku.Caption = "OÚ z rozsudku";
            this.colje_ou_z_rozsudku.FieldName = "je_ou_z_rozsudku";
            this.colje_ou_z_rozsudku.Name = "colje_ou_z_rozsudku";
            this.colje_ou_z_rozsudku.Visible = true;
            this.colje_ou_z_rozsudku.VisibleIndex = 2;
            this.colje_ou_z_rozsudku.Width = 119;
            // 
            // coldoba_archivace
            // 
            this.coldoba_archivace.Caption = "Doba archivace";
            this.coldoba_archivace.FieldName = "doba_archivace";
            this.coldoba_archivace.Name = "coldoba_archivace";
            this.coldoba_archivace.Visible = true;
            this.coldoba_archivace.VisibleIndex = 3;
            this.coldoba_archivace.Width = 108;
            // 
            // coltech_bezpecnost_opatreni
            // 
            this.coltech_bezpecnost_opatreni.Caption = "Tech. a bezp. opatření";
            this.coltech_bezpecnost_opatreni.FieldName = "tech_bezpecnost_opatreni";
            this.coltech_bezpecnost_opatreni.Name = "coltech_bezpecnost_opatreni";
            this.coltech_bezpecnost_opatreni.Visible = true;
            this.coltech_bezpecnost_opatreni.VisibleIndex = 4;
            this.coltech_bezpecnost_opatreni.Width = 135;
            // 
            // colid_uzivatel
            // 
            this.colid_uzivatel.Caption = "ID Uživatele";
            this.colid_uzivatel.FieldName = "id_uzivatel";
            this.colid_uzivatel.Name = "colid_uzivatel";
            // 
            // collogin_uziv
            // 
            this.collogin_uziv.Caption = "Změnil";
            this.collogin_uziv.FieldName = "login_uziv";
            this.collogin_uziv.Name = "collogin_uziv";
            this.collogin_uziv.Visible = true;
            this.collogin_uziv.VisibleIndex = 5;
            this.collogin_uziv.Width = 114;
            // 
            // coldatumcas_zmeny
            // 
            this.coldatumcas_zmeny.Caption = "Datum změny";
            this.coldatumcas_zmeny.DisplayFormat.FormatString = "dd.MM.yyyy HH:mm";
            this.coldatumcas_zmeny.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime;
            this.coldatumcas_zmeny.FieldName = "datumcas_zmeny";
            this.coldatumcas_zmeny.Name = "coldatumcas_zmeny";
            this.coldatumcas_zmeny.Visible = true;
            this.coldatumcas_zmeny.VisibleIndex = 6;
            this.coldatumcas_zmeny.Width = 126;
            // 
            // dtsAgendoveListy
            // 
            this.dtsAgendoveListy.DataSetName = "DtsAgendoveListy";
            this.dtsAgendoveListy.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
            // 
            // FrmAgendoveListy
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(782, 450);
            this.Controls.Add(this.gridControl1);
            this.Name = "FrmAgendoveListy";
            this.Text = "Seznam agendových listů";
            this.Load += new System.EventHandler(this.FrmAgendoveListy_Load);
            ((System.ComponentModel.ISupportInitialize)(this.gridControl1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.agendoveListyBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gridView1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtsAgendoveListy)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion
    }


}
