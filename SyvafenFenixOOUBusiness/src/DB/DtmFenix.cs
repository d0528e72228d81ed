/*
 * Loads the application and owner lists into typed DtsFenix tables through adapters bound to the
 * connection inherited from DtmBase. Each load opens the connection, clears the target table,
 * fills it and then closes it, unless BeginDbConnection has asked for it to stay open. The base
 * constructor runs first, so the shared connection exists before this class's InitializeComponent
 * attaches commands to it.
 */
using System.ComponentModel;
using System.Data;
using System.Data.Common;
using System.Data.OleDb;

namespace Syvafen.Fenix.OOU.Business.DB
{
    using System;

    public class DtmFenix : DtmBase
    {
        private IContainer components;
        private OleDbCommand cmdPrehledAplikaciSelect;
        private OleDbDataAdapter odaPrehledAplikaci;
        /// <summary>
        /// The adapter's update command sets id_apl and prefix_apl and finds the row by its
        /// original id_apl. This lets a row whose key changed still be found.
        /// </summary>
        private OleDbCommand cmdPrehledAplikaciUpdate;
        private OleDbCommand cmdPrehledMajiteluSelect;
        private OleDbDataAdapter odaPrehledMajitelu;

        public DtmFenix()
        {
            InitializeComponent();
            InitDbConnection();
        }

        public DtmFenix(IContainer container)
        {
            container.Add(this);
            InitializeComponent();
            InitDbConnection();
        }

        public void NactiPrehledAplikaci(DtsFenix.AplikaceDataTable table)
        {
            try
            {
                OpenDbConnection();
                // Clearing first leaves only this query's rows in the table instead of combining
                // them with earlier contents.
                table.Clear();
                odaPrehledAplikaci.Fill(table);
            }
            finally
            {
                // Runs even when Fill throws; the connection stays open while KeepDbConnectionOpen
                // is set.
                CloseDbConnection();
            }
        }

        public void NactiPrehledMajitelu(DtsFenix.MajitelDataTable table)
        {
            try
            {
                OpenDbConnection();
                table.Clear();
                odaPrehledMajitelu.Fill(table);
            }
            finally
            {
                CloseDbConnection();
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            cmdPrehledAplikaciSelect = new OleDbCommand();
            odaPrehledAplikaci = new OleDbDataAdapter();
            cmdPrehledAplikaciUpdate = new OleDbCommand();
            cmdPrehledMajiteluSelect = new OleDbCommand();
            odaPrehledMajitelu = new OleDbDataAdapter();
            // 
            // cmdPrehledAplikaciSelect
            // 
            cmdPrehledAplikaciSelect.CommandText = "SELECT        id_apl, prefix_apl, nazev_apl\r\nFROM            aplikace";
            cmdPrehledAplikaciSelect.Connection = oleConnVyvoj;
            // 
            // odaPrehledAplikaci
            // 
            odaPrehledAplikaci.SelectCommand = cmdPrehledAplikaciSelect;
            odaPrehledAplikaci.TableMappings.AddRange(new DataTableMapping[] {
                new DataTableMapping("Table", "Aplikace", new DataColumnMapping[] {
                    new DataColumnMapping("id_apl", "id_apl"),
                    new DataColumnMapping("prefix_apl", "prefix_apl"),
                    new DataColumnMapping("nazev_apl", "nazev_apl")})});
            odaPrehledAplikaci.UpdateCommand = cmdPrehledAplikaciUpdate;
            // 
            // cmdPrehledAplikaciUpdate
            // 
            cmdPrehledAplikaciUpdate.CommandText = "UPDATE aplikace SET id_apl = ?, prefix_apl = ? WHERE id_apl = ?";
            cmdPrehledAplikaciUpdate.Connection = oleConnVyvoj;
            cmdPrehledAplikaciUpdate.Parameters.AddRange(new OleDbParameter[] {
                new OleDbParameter("id_apl", OleDbType.SmallInt, 2, "id_apl"),
                new OleDbParameter("prefix_apl", OleDbType.Char, 5, "prefix_apl"),
                new OleDbParameter("Original_id_apl", OleDbType.SmallInt, 2, ParameterDirection.Input, false, 0, 0, "id_apl", DataRowVersion.Original, null)});
            // 
            // cmdPrehledMajiteluSelect
            // 
            cmdPrehledMajiteluSelect.CommandText = "SELECT        ico, naz_org, dic_ico, naz_org1r, naz_org2r\r\nFROM            majitel";
            cmdPrehledMajiteluSelect.Connection = oleConnVyvoj;
            // 
            // odaPrehledMajitelu
            // 
            odaPrehledMajitelu.SelectCommand = cmdPrehledMajiteluSelect;
            odaPrehledMajitelu.TableMappings.AddRange(new DataTableMapping[] {
                new DataTableMapping("Table", "Majitel", new DataColumnMapping[] {
                    new DataColumnMapping("ico", "ico"),
                    new DataColumnMapping("naz_org", "naz_org"),
                    new DataColumnMapping("dic_ico", "dic_ico"),
                    new DataColumnMapping("naz_org1r", "naz_org1r"),
                    new DataColumnMapping("naz_org2r", "naz_org2r")})});
        }
    }
}
