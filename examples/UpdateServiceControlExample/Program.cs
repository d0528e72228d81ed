using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Syvafen.Fenix.UpdateServiceControl;

// Does the legacy installer's part for 069: creates the COM class by its ProgId, connects to the
// database (an "odbc;DSN" string as the VB6 installer keeps it), reads the client install configuration
// of the installed product (found through the msi.dll stand-in's msi-components.txt; the example writes
// one for an installation in the temp folder) and opens the installation-log viewer. With --auto a timer
// prints the Přehled and Soubory tabs and closes the viewer. Needs the database of db/start.sh.
static class Program
{
    static int Main(string[] args)
    {
        string root = Path.Combine(Path.GetTempPath(), "FenixPriklad");
        Directory.CreateDirectory(Path.Combine(root, "BIN", "NET"));
        File.WriteAllText(Path.Combine(root, "Fenix.exe"), "");
        File.WriteAllText(Path.Combine(root, "BIN", "NET", "Syvafen.Fenix.UpdateService.Client.config"),
            "<ClientInstallConfig><PackageBIN link=\"bin.zip\" ProductVersion=\"5.1\" PatchNumber=\"3\"/><NewVersion path=\"nova\" ProductVersion=\"5.2\" PatchNumber=\"0\"/>" +
            "<LicenceIDs><LicenceID>00012345</LicenceID></LicenceIDs><DBConnects><DBConnect ConnectString=\"ODBC;DSN=Fenix;UID=fenix;PWD=fenix;DATABASE=fenix\" DbLogin=\"fenix\" DbPwd=\"0866656E6978\"/></DBConnects></ClientInstallConfig>");
        File.WriteAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "msi-components.txt"),
            "{AE81B074-5F28-11D5-BC42-005004693E0C};{402034D7-6DE1-11D4-81FE-0050042E75FF};" + Path.Combine(root, "Fenix.exe") + "\n");

        var usc = (IUpdateServiceControl)ComActivator.CreateObject("Syvafen.Fenix.UpdateServiceControl.UpdateServiceControl");
        Console.WriteLine("FillValuesFromClientInstallConfiguration: " + usc.FillValuesFromClientInstallConfiguration());
        Console.WriteLine("PackageBIN: " + usc.PackageBIN_link + " " + usc.PackageBIN_ProductVersion + "/" + usc.PackageBIN_PatchNumber + ", NewVersion: " + usc.NewVersion_path + " " + usc.NewVersion_ProductVersion);
        Console.WriteLine("LicenceIDs: " + string.Join(",", usc.LicenceIDs) + ", DbConnectStrings: " + string.Join(",", usc.DbConnectStrings));
        var control = (UpdateServiceControl)usc;
        control.DetectFenixInstallState();
        Console.WriteLine("DetectFenixInstallState: " + control.FenixInstallState + " " + control.RootFenixInstallPath + " (" + control.RootFenixInstallDriveType + ")");
        Console.WriteLine("ConnectToDatabase: " + usc.ConnectToDatabase(usc.DbConnectStrings[0]) + " " + control.ConnectString);

        // what the installer wrote into its log: a new version with a warning in the database upgrade
        using (var cn = new OleDbConnection(control.ConnectString))
        {
            cn.Open();
            new OleDbCommand("DELETE FROM usv_log_instal WHERE id = 800001", cn).ExecuteNonQuery();
            foreach (var row in new object[][] { new object[] { 0, "HFU", 0, "Instalace verze 5.2 dokončena" }, new object[] { 1, "UPD", 2, "Upgrade DB: index již existuje" } })
            {
                var cmd = new OleDbCommand("INSERT INTO usv_log_instal (id, n, module_code, message_level, message_content, install_date, type) VALUES (800001, ?, ?, ?, ?, ?, 'I')", cn);
                foreach (var v in row.Concat(new object[] { DateTime.Now })) cmd.Parameters.Add(new OleDbParameter { Value = v });
                cmd.ExecuteNonQuery();
            }
        }
        if (args.Contains("--auto"))
        {
            var timer = new Timer { Interval = 500 };
            timer.Tick += (s, e) =>
            {
                var form = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Name == "frmDbLogView");
                if (form == null) return;
                timer.Stop();
                foreach (var grid in Find<DataGridView>(form))
                {
                    if (grid.Name == "dgvDbLogView") Find<TabControl>(form)[0].SelectedIndex = 1;
                    Console.WriteLine(grid.Name + ": " + string.Join(" | ", grid.Rows.Cast<DataGridViewRow>().Select(r => string.Join(";", r.Cells.Cast<DataGridViewCell>().Select(c => c.FormattedValue)))));
                }
                form.Close();
            };
            timer.Start();
        }
        usc.ShowInstallLogListView();
        return 0;
    }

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
