/*
 * Main MDI window of the personal-data-protection client: menu items and a tree node open child
 * forms, and an already open form of the same type is reused instead of a second one. Startup
 * depends on FenixClient.Instance.IsOouCalledFromLauncher. When it is set, the form creates a
 * named-pipe client and server, sends "MDIForm_Load", and leaves connecting and applying
 * permissions to the first tick of a one-shot timer. Otherwise it connects and applies permissions
 * at once. The flag mbNamedPipesCmdIsStarted, set when the server answers "Success", holds back
 * title updates sent over the pipe, and both shutdown paths send "MDIForm_Unload" and release the
 * pipes.
 */
using Syvafen.Fenix.NamedPipesLibrary.Models;
using Syvafen.Fenix.OOU.Business;
using Syvafen.Fenix.OOU.Connector;
using Syvafen.Fenix.Opravneni;
using Syvafen.Fenix.SpolecneKlient;
using DevExpress.XtraEditors;
using System;
using System.Data.SqlClient;
using System.Diagnostics;
using System.Reflection;
using System.Text;
using System.Threading;
using System.Windows.Forms;

namespace Syvafen.Fenix.OOU
{
    public partial class FrmMain : XtraForm
    {
        /// <summary>
        /// Outgoing pipe used to send commands and named values such as the window title; set to
        /// null once "MDIForm_Unload" has been sent.
        /// </summary>
        public NamedPipeServer m_PipeForServerLibrary;
        /// <summary>
        /// Incoming pipe; commands arriving on it are answered by
        /// m_PipeForClientLibrary_RetrivePipeCommand.
        /// </summary>
        public NamedPipeClient m_PipeForClientLibrary;

        /// <summary>
        /// One-shot timer created only in launcher mode; no Interval is set, so the WinForms
        /// default of 100 ms applies.
        /// </summary>
        System.Windows.Forms.Timer mTmrPipeForServerStarter;
        /// <summary>
        /// Becomes true only when the server answers exactly "Success" to "MDIForm_Load", and is
        /// cleared again on shutdown.
        /// </summary>
        bool mbNamedPipesCmdIsStarted = false;

        /// <summary>
        /// konstruktor
        /// </summary>
        public FrmMain()
        {
            InitializeComponent();

            // Detaches the tabbed MDI manager that InitializeComponent attached to this form, so
            // it does not manage the child windows.
            xtraTabbedMdiManager1.MdiParent = null;

            if (FenixClient.Instance.IsOouCalledFromLauncher)
            {
                if (mTmrPipeForServerStarter == null)
                {
                    mTmrPipeForServerStarter = new System.Windows.Forms.Timer();
                }

                // The handler is attached before the timer is enabled, so the first tick is not
                // missed.
                mTmrPipeForServerStarter.Tick += new EventHandler(mTmrPipeForServerStarter_Tick);

                // This method is async void, so the constructor does not wait for the handshake;
                // it continues while the server reply is still pending.
                mpStartPipeForClientAndServerLibrary();


                // The connect runs on the first tick, after the message loop has started, instead
                // of inside the constructor.
                mTmrPipeForServerStarter.Enabled = true;
            }
            else
            {
                FenixClient.Instance.StartAsApplication_Connect();
                NastavPristupPoliDleOpravneni();
            }
        }

        private void mTmrPipeForServerStarter_Tick(object sender, EventArgs e)
        {
            // Disabling first makes the tick run only once, and DoEvents processes pending
            // messages before the connect call.
            mTmrPipeForServerStarter.Enabled = false;
            Application.DoEvents();

            FenixClient.Instance.StartAsApplication_Connect();
            NastavPristupPoliDleOpravneni();
        }

        /// <summary>
        /// Reply handler for commands from the client pipe. "MDIForm_Unload" closes this form,
        /// which runs FrmMain_FormClosed_1 if closing completes, and returns "Error". Any other
        /// text is shown in a message box and returns "OK - z klienta".
        /// </summary>
        string m_PipeForClientLibrary_RetrivePipeCommand(string Text)
        {
            string LsReturnCode;

            if (Text == "MDIForm_Unload")
            {
                this.Close();
                LsReturnCode = "Error";
            }
            else
            {
                System.Windows.Forms.MessageBox.Show(Text);
                LsReturnCode = "OK - z klienta";
            }

            return LsReturnCode;
        }

        /// <summary>
        /// Each pipe is created only while its field is null, so a repeated call reuses them. The
        /// client gets its command handler before CreateClientIn. Any reply other than "Success"
        /// leaves mbNamedPipesCmdIsStarted false, and SetMdiMainHeaderText then waits its full
        /// limit.
        /// </summary>
        private async void mpStartPipeForClientAndServerLibrary()
        {
            if (m_PipeForClientLibrary == null)
            {
                m_PipeForClientLibrary = new NamedPipeClient();
                m_PipeForClientLibrary.RetrivePipeCommand += m_PipeForClientLibrary_RetrivePipeCommand;
                m_PipeForClientLibrary.CreateClientIn("OOU", "M", -1);
            }

            if (m_PipeForServerLibrary == null)
            {
                m_PipeForServerLibrary = new NamedPipeServer();
                m_PipeForServerLibrary.SetName("OOU", "S", -1);
            }

            if (await m_PipeForServerLibrary.SendWithResponse("MDIForm_Load") == "Success")
            {
                mbNamedPipesCmdIsStarted = true;
            }
        }
        /// <summary>
        /// Both callers run this right after StartAsApplication_Connect and read the permission set
        /// from FenixClient.Instance. The five code-list items are enabled only when right "550" is
        /// granted.
        /// </summary>
        private void NastavPristupPoliDleOpravneni()
        {
            OpravneniFxI lobjOpravneni = FenixClient.Instance.PridelenaOpravneni;

            if (lobjOpravneni.DejPrideleneOpravneni("550"))
            {
                NastavPristup(true);

            }
            else
                NastavPristup(false);

        }

        /// <summary>
        /// Only these five items change; mniPrehledAplikaci in the same menu keeps its designer
        /// state.
        /// </summary>
        private void NastavPristup(bool hodnota)
        {
            this.mniCisSubjektUdajuRole.Enabled = hodnota;
            this.mniCisOsobniUdajeAtributy.Enabled = hodnota;
            this.mniCisLegislativa.Enabled = hodnota;
            this.mniCisPravniZaklad.Enabled = hodnota;
            this.mniCisKategorieZvlastnichOu.Enabled = hodnota;
        }
        /// <summary>
        /// Compares exact runtime types, so a form derived from formType does not match; returns
        /// the first match or null.
        /// </summary>
        private Form GetOpenedForm(Type formType)
        {
            foreach (Form lFrm in MdiChildren)
            {
                if (lFrm.GetType() == formType)
                {
                    return lFrm;
                }
            }

            return null;
        }

        /// <summary>
        /// Keeps one child per form type. Example: on the first Legislativa click nothing is found,
        /// so a form is created with its public parameterless constructor and shown. On the second
        /// click that form is found, restored if minimized and activated.
        /// </summary>
        private void ShowMdiChildForm(Type formType)
        {
            Cursor.Current = Cursors.WaitCursor;

            Form lFrm = GetOpenedForm(formType);
            if (lFrm == null)
            {
                lFrm = (Form)Activator.CreateInstance(formType);
                lFrm.MdiParent = this;
                
                lFrm.Show();
            }
            else
            {
                if (lFrm.WindowState == FormWindowState.Minimized)
                {
                    lFrm.WindowState = FormWindowState.Normal;
                }

                lFrm.Activate();
            }

            Cursor.Current = Cursors.Default;

        }


        /// <summary>
        /// Tears down the pipes before Close. FrmMain_FormClosed_1 then finds both fields null and
        /// only logs. Exceptions from the whole sequence are ignored.
        /// </summary>
        private void mniExit_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            try { 
            if (FenixClient.Instance.IsOouCalledFromLauncher)
            {

                mbNamedPipesCmdIsStarted = false;

                if (m_PipeForServerLibrary != null)
                {
                    m_PipeForServerLibrary.SendWithResponseCommand("MDIForm_Unload");
                    m_PipeForServerLibrary = null;
                }

                if (m_PipeForClientLibrary != null)
                {
                    m_PipeForClientLibrary.CancelClientPipe(true);
                    m_PipeForClientLibrary= null;

                }

            }
            LogFile.LogFinishToFile();

            this.Close();
            }catch (Exception) {

            }

        }

        /// <summary>
        /// Scans only root nodes and takes the ID column of the first selected one. With no
        /// selection the string stays empty and the default case does nothing.
        /// </summary>
        private void treeList1_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            string lStrNodeSelectedIndex = string.Empty;

            for (int i = 0; i < treeList1.Nodes.Count; i++)
            {
                if (treeList1.Nodes[i].Selected)
                {

                    // Index 1 is treeListColumn2, whose field is "ID".
                    lStrNodeSelectedIndex = treeList1.Nodes[i].GetValue(1).ToString();
                    break;

                }

            }

            switch (lStrNodeSelectedIndex)
            {

                case "1":
                    ShowFormAgendoveListy();
                    break;
                case "2":

                    // Opens an agenda-list form with a fixed record number through the Connector,
                    // using the main connection string.
                    Connector.Connector lcntTmp = new Connector.Connector();

                    using (SqlConnection cnn = new SqlConnection())
                    {
                        lcntTmp.InitializeSql(FenixClient.Instance.MainConnectionInfo.BuildConnectionString(), "VOL", "admin");
                        lcntTmp.ZobrazFormularAgendovehoListu(260231, false);
                    }

                    break;

                default:
                    break;
            }
        }

        private void ShowFormAgendoveListy()
        {
            ShowMdiChildForm(typeof(UI.FrmAgendoveListy));

        }

        private void mniOknaKaskada_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            LayoutMdi(MdiLayout.Cascade);
        }

        private void mniOknaDlazdiceVertikal_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            LayoutMdi(MdiLayout.TileVertical);
        }

        private void mniOknaDlazdiceHorizontal_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            LayoutMdi(MdiLayout.TileHorizontal);
        }

        private void mniAgendoveListy_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            ShowFormAgendoveListy();
        }

        private void mniCisLegislativa_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            ShowMdiChildForm(typeof(UI.Ciselniky.FrmCisLegislativa));
        }

        private void mniCisPravniZaklad_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            ShowMdiChildForm(typeof(UI.Ciselniky.FrmCisPravniZaklad));
        }

        private void mniCisKategorieZvlastnichOu_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            ShowMdiChildForm(typeof(UI.Ciselniky.FrmCisKategorieOuZvlastni));

        }

        private void mniCisSubjektUdajuRole_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            ShowMdiChildForm(typeof(UI.Ciselniky.FrmCisSubjektUdajuRole));


        }

        private void mniCisOsobniUdajeAtributy_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            ShowMdiChildForm(typeof(UI.Ciselniky.FrmCisOsobniUdajeAtributy));

        }

        private void mniPrehledAplikaci_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            ShowMdiChildForm(typeof(UI.FrmPrehledAplikaci));


        }

        private void mniPrehledMajitelu_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            ShowMdiChildForm(typeof(UI.FrmPrehledMajiteluAl));
        }

        private void mniAbout_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            frmAbout AboutFrm = new frmAbout();
            AboutFrm.lblNazevApp.Text = "Ochrana osobních údajů";
            AboutFrm.ShowDialog();
        }

        /// <summary>
        /// Opens the release-notes page only when the user setting "SHOW_NEWS_OPTION" (default "0")
        /// parses to a nonzero integer; if parsing fails, the value stays 0 and nothing opens.
        /// </summary>
        private void mniNovinkyVeVerzi_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            int monnovePolozkyMenu = 0;
            string lsLomitko = "/";

            StringBuilder lsbAdresa = new StringBuilder();
            int.TryParse(SauUzivNastaveni.GetForUser(FenixClient.Instance.DbConnectionString, "SHOW_NEWS_OPTION", FenixClient.Instance.UserFenix.ID, "0"), out monnovePolozkyMenu);

            if (Convert.ToBoolean(monnovePolozkyMenu))
            {
                // Only Minor is padded. Example: version 2.5 gives "2"+"05" = "205", and 1.12
                // gives "112".
                string lsVerzeOou =
                    (Assembly.GetExecutingAssembly().GetName().Version.Major.ToString() + Assembly.GetExecutingAssembly().GetName().Version.Minor.ToString()
                    .PadLeft(2, '0')).ToString();

                string lsSoucastDopravce = "oou";

                lsbAdresa.Append("https://ftp.vendor.example/fenix/software/verze");
                lsbAdresa.Append(lsVerzeOou);
                lsbAdresa.Append(lsLomitko);
                lsbAdresa.Append(lsSoucastDopravce);
                lsbAdresa.Append(lsLomitko);
                lsbAdresa.Append(lsSoucastDopravce);
                lsbAdresa.Append("_ver.html");

                // Process.Start with a URL string hands it to the shell, which opens the default
                // browser.
                Process.Start(lsbAdresa.ToString());
            }

            lsbAdresa = null;
        }

        /// <summary>
        /// Reached from the "Test" submenu, which the designer marks as never visible; it shows a
        /// fixed agenda-list record.
        /// </summary>
        private void mniTestZobrazeniAL_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            Connector.Connector lcntTmp = new Connector.Connector();
            using (SqlConnection cnn = new SqlConnection())
            {
                lcntTmp.InitializeSql(FenixClient.Instance.MainConnectionInfo.BuildConnectionString(), "VOL", "admin");
                lcntTmp.ZobrazFormularAgendovehoListu(78000000d, false);
            }
        }

        /// <summary>
        /// Same setup as the display test, but calls the print view for the same fixed record.
        /// </summary>
        private void mniTestTiskALzAgendy_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            Connector.Connector lcntTmp = new Connector.Connector();
            using (SqlConnection cnn = new SqlConnection())
            {
                lcntTmp.InitializeSql(FenixClient.Instance.MainConnectionInfo.BuildConnectionString(), "VOL", "admin");
                lcntTmp.ZobrazTiskAgendovehoListu(78000000d);
            }
        }

        /// <summary>
        /// Runs however the form closes. In launcher mode it unloads the pipes, then loops with i
        /// from 0 to 10, which gives 11 rounds of DoEvents plus 50 ms sleep, about 550 ms.
        /// Exceptions are ignored.
        /// </summary>
        private void FrmMain_FormClosed_1(object sender, FormClosedEventArgs e)
        {
            try
            {
                if (FenixClient.Instance.IsOouCalledFromLauncher)
                {
                    mbNamedPipesCmdIsStarted = false;

                    if (m_PipeForServerLibrary != null)
                    {
                        m_PipeForServerLibrary.SendWithResponseCommand("MDIForm_Unload");
                        m_PipeForServerLibrary = null;
                    }

                    if (m_PipeForClientLibrary != null)
                    {
                        m_PipeForClientLibrary.CancelClientPipe(true);
                        m_PipeForClientLibrary = null;

                    }


                    for (int i = 0; i <= 10; i++)
                    {
                        Application.DoEvents();
                        Thread.Sleep(50);
                    }
                }

                LogFile.LogFinishToFile();
            }
            catch (Exception) { }
        }

        /// <summary>
        /// In launcher mode it polls the handshake flag. The counter breaks on reaching 51, so at
        /// most 50 delays of 50 ms (2.5 s) occur. After that the title is sent even if the flag is
        /// still false, and it is skipped only when the server pipe is null.
        /// </summary>
        private async void SetMdiMainHeaderText(string headerText)
        {
            if (FenixClient.Instance.IsOouCalledFromLauncher)
            {
                int liCounter = 0;
                while (!mbNamedPipesCmdIsStarted)
                {
                    liCounter += 1;
                    if (liCounter > 50)
                    {
                        break;
                    }

                    await System.Threading.Tasks.Task.Delay(50);
                }

                m_PipeForServerLibrary?.SendNamedValue("MainWindowTitle", headerText);
            }
            else
            {
                this.Text = headerText;
            }
        }

        /// <summary>
        /// Fires on every activation and resends the title; the async call returns at once.
        /// </summary>
        private void FrmMain_Activated(object sender, EventArgs e)
        {
            SetMdiMainHeaderText("Ochrana osobních údajů");
        }
    }
}
