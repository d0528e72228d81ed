/*
 * Drives UpdateServiceControl against a live database and a prepared install layout, covering
 * three areas: connecting with OLE DB or ODBC DSN strings, finding the local install through a
 * component path and reading its client configuration, and the install-log viewer window. The
 * viewer tests seed usv_log_instal through the Sql helper, then start a WinForms Timer before
 * calling ShowInstallLogListView. They rely on that call returning only once its form closes: each
 * tick finds the form by name, reads or clicks controls one step at a time, and finally closes it.
 * The asserts then run on the values the ticks captured.
 */
using System;
using System.Data.OleDb;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Syvafen.Fenix.UpdateServiceControl;
using Xunit;

// The database is db/start.sh's (table of db/069_usv_log_instal.sql); the installed product is described
// to the msi.dll stand-in by msi-components.txt. Windows are played by a timer (run under xvfb-run).
public class UpdateServiceControlTests
{
    /// <summary>
    /// The one connection string used both by the seeding helper and by the connect tests.
    /// </summary>
    const string Db = "Provider=SQLOLEDB;Data Source=fenix-db;Initial Catalog=fenix;User ID=fenix;Password=fenix";

    /// <summary>
    /// Runs one statement on a connection of its own that is disposed afterwards, so seeding leaves
    /// no open connection behind.
    /// </summary>
    static void Sql(string sql, params object[] values)
    {
        using (var cn = new OleDbConnection(Db))
        using (var cmd = new OleDbCommand(sql, cn))
        {
            cn.Open();
            // OLE DB parameters are positional, so the unnamed parameters bind to the ? marks in
            // the order the values are passed.
            foreach (var v in values) cmd.Parameters.Add(new OleDbParameter { Value = v });
            cmd.ExecuteNonQuery();
        }
    }

    [Fact]
    public void ConnectToDatabase_takes_oledb_and_odbc_dsn_strings_and_reports_failure()
    {
        IUpdateServiceControl usc = new UpdateServiceControl();
        Assert.True(usc.ConnectToDatabase(Db));
        // After the ODBC DSN form is also accepted, the assert requires only that the stored
        // ConnectString carries the catalog in OLE DB form.
        Assert.True(usc.ConnectToDatabase("ODBC;DSN=Fenix;UID=fenix;PWD=fenix;DATABASE=fenix"));
        Assert.Contains("Initial Catalog=fenix", ((UpdateServiceControl)usc).ConnectString);

        // A fresh instance with a wrong password must return false and leave a non-empty
        // ErrorMessage rather than throw.
        var bad = new UpdateServiceControl();
        Assert.False(bad.ConnectToDatabase("Provider=SQLOLEDB;Data Source=fenix-db;Initial Catalog=fenix;User ID=fenix;Password=spatne"));
        Assert.NotEqual("", bad.ErrorMessage);
    }

    [Fact]
    public void Client_install_configuration_is_read_through_the_component_path()
    {
        // Builds an install tree with an executable at the root and the client configuration under
        // BIN\NET, the place the configuration reader is expected to find it.
        string root = Path.Combine(Path.GetTempPath(), "FenixInstall");
        Directory.CreateDirectory(Path.Combine(root, "BIN", "NET"));
        File.WriteAllText(Path.Combine(root, "Fenix.exe"), "");
        File.WriteAllText(Path.Combine(root, "BIN", "NET", "Syvafen.Fenix.UpdateService.Client.config"),
            "<ClientInstallConfig><PackageBIN link=\"\\\\server\\bin.zip\" ProductVersion=\"5.1\" PatchNumber=\"7\"/>" +
            "<NewVersion path=\"\\\\server\\nova\" ProductVersion=\"5.2\" PatchNumber=\"0\"/>" +
            "<LicenceIDs><LicenceID>00012345</LicenceID><LicenceID>27074358</LicenceID></LicenceIDs>" +
            "<DBConnects><DBConnect ConnectString=\"" + Db + "\" DbLogin=\"fenix\" DbPwd=\"3031\"/></DBConnects></ClientInstallConfig>");
        // msi-components.txt, written next to the test binaries, holds two GUIDs and the
        // executable's full path, separated by semicolons; the install root reported later is the
        // directory of that path.
        File.WriteAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "msi-components.txt"),
            "{AE81B074-5F28-11D5-BC42-005004693E0C};{402034D7-6DE1-11D4-81FE-0050042E75FF};" + Path.Combine(root, "Fenix.exe") + "\n");

        var usc = new UpdateServiceControl();
        // Detection runs first because it supplies the Local state and the root path from which
        // the configuration file is then found.
        usc.DetectFenixInstallState();
        Assert.Equal("Local", usc.FenixInstallState);
        Assert.Equal(root, usc.RootFenixInstallPath);

        Assert.True(usc.FillValuesFromClientInstallConfiguration());
        Assert.Equal("7", usc.PackageBIN_PatchNumber);
        Assert.Equal("5.2", usc.NewVersion_ProductVersion);
        Assert.Equal(new[] { "00012345", "27074358" }, usc.LicenceIDs);
        // DbPasswords collects the DbPwd attribute of each DBConnect entry, so one entry gives
        // exactly one value.
        Assert.Equal(new[] { "3031" }, usc.DbPasswords);
    }

    [Fact]
    public void Install_log_viewer_lists_batches_and_their_records_and_opens_one()
    {
        // Empties the table so only three rows exist: batch 900001 has two rows of type I, one at
        // message level 2, and batch 900002 has a single level-0 row of type P.
        Sql("DELETE FROM usv_log_instal");
        Sql("INSERT INTO usv_log_instal (id, n, module_code, message_level, message_content, install_date, type) VALUES (?, ?, ?, ?, ?, ?, ?)", 900001m, 0, "HFU", 0, "Instalace verze 5.1", new DateTime(2025, 3, 1, 10, 0, 0), "I");
        Sql("INSERT INTO usv_log_instal (id, n, module_code, message_level, message_content, install_date, type) VALUES (?, ?, ?, ?, ?, ?, ?)", 900001m, 1, "UPD", 2, "Upgrade DB: tabulka chybí", new DateTime(2025, 3, 1, 10, 0, 0), "I");
        Sql("INSERT INTO usv_log_instal (id, n, module_code, message_level, message_content, install_date, type) VALUES (?, ?, ?, ?, ?, ?, ?)", 900002m, 0, "BDB", 0, "Záloha DB", new DateTime(2026, 1, 5, 8, 0, 0), "P");
        var usc = new UpdateServiceControl();
        Assert.True(usc.ConnectToDatabase(Db));
        string batches = null, records = null;
        // Opening a record writes a log file under a directory named after the batch id; removing
        // it first means its existence afterwards proves that the click created it.
        string openedFile = Path.Combine(Path.GetTempPath(), "Fenix", "UpdateService", "900002");
        if (Directory.Exists(openedFile)) Directory.Delete(openedFile, true);

        // A WinForms Timer ticks on the UI thread's message loop, so it keeps firing while the
        // viewer form is shown and can touch that form's controls directly.
        var timer = new Timer { Interval = 300 };
        int step = 0;
        timer.Tick += (s, e) =>
        {
            var form = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Name == "frmDbLogView");
            var box = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f != form && f.Text == "Chyba!");
            // Returning early after closing the box leaves step unchanged, so the current step
            // runs again on the next tick.
            if (box != null) { box.Close(); return; }   // no default editor for .log files here
            if (form == null) return;
            var grids = Find<DataGridView>(form);
            var tabs = Find<TabControl>(form)[0];
            // step++ advances one stage per tick: stage 0 reads the batches grid and switches tab,
            // stage 1 reads the records and queues the open click, and any later tick stops the
            // timer and closes the form.
            switch (step++)
            {
                case 0:
                    batches = string.Join("|", grids[0].Rows.Cast<DataGridViewRow>().Select(r => r.Cells[1].FormattedValue + ";" + r.Cells[2].FormattedValue));
                    tabs.SelectedIndex = 1;
                    break;
                case 1:
                    var list = grids.First(g => g.Name == "dgvDbLogView");
                    // Only batch 900002's single row appears, so the records tab shows the batch
                    // listed first in the batches grid.
                    records = string.Join("|", list.Rows.Cast<DataGridViewRow>().Select(r => r.Cells[0].FormattedValue + ";" + r.Cells[2].FormattedValue));
                    var open = Find<Button>(form).First(b => b.Name == "btnOpenFile");
                    // BeginInvoke queues the click to run after this tick handler returns, so a
                    // message box that the click opens is closed by a later tick instead of
                    // blocking this one.
                    form.BeginInvoke((Action)(() => open.PerformClick()));
                    break;
                default:
                    timer.Stop();
                    form.Close();
                    break;
            }
        };
        timer.Start();
        usc.ShowInstallLogListView();

        Assert.Equal("Aktualizace - Patch;OK|Instalace nové verze;Obsahuje varování", batches);
        Assert.Equal("Záloha DB;Přehled", records);
        Assert.True(Directory.Exists(openedFile), "Otevřít wrote no log file");
        Assert.Contains("Záloha DB", File.ReadAllText(Directory.GetFiles(openedFile)[0]));
    }

    [Fact]
    public void Install_log_viewer_without_batches_takes_a_header_click_on_the_empty_files_grid()
    {
        Sql("DELETE FROM usv_log_instal");
        var usc = new UpdateServiceControl();
        Assert.True(usc.ConnectToDatabase(Db));
        Exception error = null;

        var timer = new Timer { Interval = 300 };
        int step = 0;
        timer.Tick += (s, e) =>
        {
            var form = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Name == "frmDbLogView");
            if (form == null) return;
            switch (step++)
            {
                case 0:
                    Find<TabControl>(form)[0].SelectedIndex = 1;
                    break;
                case 1:
                    var list = Find<DataGridView>(form).First(g => g.Name == "dgvDbLogView");
                    // Row index -1 addresses the header row, here of column 0.
                    var click = new DataGridViewCellMouseEventArgs(0, -1, 5, 5, new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0));
                    // OnColumnHeaderMouseClick is protected, so reflection raises the event the
                    // way a real header click would; exceptions from its handlers arrive wrapped
                    // in TargetInvocationException and are unwrapped into error.
                    try { typeof(DataGridView).GetMethod("OnColumnHeaderMouseClick", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(list, new object[] { click }); }
                    catch (TargetInvocationException ex) { error = ex.InnerException; }
                    break;
                default:
                    timer.Stop();
                    form.Close();
                    break;
            }
        };
        timer.Start();
        usc.ShowInstallLogListView();

        Assert.Null(error);
    }

    /// <summary>
    /// Collects every control of type T under parent, depth first and in Controls order, including
    /// ones nested in containers such as tab pages, so index 0 is the first one found.
    /// </summary>
    static System.Collections.Generic.List<T> Find<T>(Control parent) where T : Control
    {
        var result = new System.Collections.Generic.List<T>();
        foreach (Control c in parent.Controls)
        {
            if (c is T t) result.Add(t);
            result.AddRange(Find<T>(c));
        }
        return result;
    }
}
