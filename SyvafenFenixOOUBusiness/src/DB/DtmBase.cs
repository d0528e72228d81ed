/*
 * Wraps one OleDb connection that derived data modules share for their commands. It is first given
 * a design-time connection string, then, outside design mode, pointed at the string configured on
 * the Fenix client. Callers open the connection around each operation. BeginDbConnection and
 * EndDbConnection set a flag that makes intermediate CloseDbConnection calls do nothing, so
 * several operations can reuse one open connection.
 */
using System.ComponentModel;
using System.Data;
using System.Data.OleDb;
using Syvafen.Fenix.SpolecneKlient;

namespace Syvafen.Fenix.OOU.Business.DB {
    public class DtmBase : Component {
        private IContainer components;
		protected OleDbConnection oleConnVyvoj;

        /// <summary>
        /// When true, CloseDbConnection leaves the connection open. Only BeginDbConnection and
        /// EndDbConnection change it.
        /// </summary>
        protected bool KeepDbConnectionOpen {
            get;
            set;
        }

        public DtmBase() {
            InitializeComponent();
            InitDbConnection();
        }

        public DtmBase(IContainer container) {
            container.Add(this);
            InitializeComponent();
            InitDbConnection();
        }

        protected void InitDbConnection() {
            // In the designer the client singleton is not used, and the string set in
            // InitializeComponent stays.
            if (!DesignMode) {
                SetDbConnectionString(FenixClient.Instance.DbConnectionString);
            }
        }

        protected void SetDbConnectionString(string connStr) {
            oleConnVyvoj.ConnectionString = connStr;
        }

        public void OpenAndSetDbConnection(OleDbCommand cmd) {
            cmd.Connection = oleConnVyvoj;
            OpenDbConnection();
        }

        public void OpenDbConnection() {
            // Checking the state first means calling this again while the connection is already
            // open does nothing.
            if (oleConnVyvoj.State != ConnectionState.Open) {
                oleConnVyvoj.Open();
            }
        }

        public void CloseDbConnection() {
            if (!KeepDbConnectionOpen && oleConnVyvoj.State == ConnectionState.Open) {
                oleConnVyvoj.Close();
            }
        }

        public void BeginDbConnection() {
            KeepDbConnectionOpen = true;
            OpenDbConnection();
        }

        public void EndDbConnection() {
            // The flag is cleared before closing, or CloseDbConnection would skip the close.
            KeepDbConnectionOpen = false;
            CloseDbConnection();
        }

        public int GetNextId(string tableName, string columnName, OleDbTransaction transaction = null) {
            // The shared connection and the optional transaction are passed to
            // SpojeniDb.GetNextID, and its result is cast to int.
            return (int)SpojeniDb.GetNextID(tableName, columnName, oleConnVyvoj, transaction);
        }

        protected override void Dispose(bool disposing) {
            if (disposing && components != null) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent() {
            oleConnVyvoj = new OleDbConnection();
            // 
            // oleConnVyvoj
            // 
            oleConnVyvoj.ConnectionString = "Provider=SQLOLEDB;Data Source=(local)\\mssql2014;Password=<password>;User ID=fenix;Initial Catalog=Fenix_oou_14";
        }
    }
}
