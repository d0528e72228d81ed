/*
 * Implements the COM-visible control a client uses to connect to the Fenix log database, open the
 * install log dialog and read the client install configuration as flat strings and arrays.
 * ConnectToDatabase must succeed before ShowInstallLogListView does anything, because both share
 * ConnectString and DbConnected. Loading the configuration through ConfigurationManager creates
 * another instance here, which runs DetectFenixInstallState to find the install folder.
 */
using System;
using System.IO;
using System.Windows.Forms;
using System.ComponentModel;

using WindowsInstaller;
using System.Runtime.InteropServices;

using Syvafen.Fenix.SpolecneKlient;

namespace Syvafen.Fenix.UpdateServiceControl
{
    /// <summary>
    /// With ClassInterfaceType.None, COM clients see only the IUpdateServiceControl members. Public
    /// members not on that interface, such as DetectFenixInstallState, are not part of what COM
    /// sees through this class.
    /// </summary>
    [Guid("8E236D3B-58DF-4FE5-81FC-D3D797BBB53F")]
    [ClassInterface(ClassInterfaceType.None)]
    [ProgId("Syvafen.Fenix.UpdateServiceControl.UpdateServiceControl")]
    [ComVisible(true)]
    public class UpdateServiceControl : IUpdateServiceControl
    {
        public string ConnectString { get; protected set; }
        public bool DbConnected { get; protected set; }
        public string ErrorMessage { get; protected set; }
        public string RootFenixInstallPath { get; protected set; }
        public string RootFenixInstallDriveType { get; protected set; }
        public string FenixInstallState { get; protected set; }

        /// <summary>
        /// These start as empty values, so COM callers read empty strings and arrays, not null,
        /// before FillValuesFromClientInstallConfiguration has run.
        /// </summary>
        public String PackageBIN_link { get; protected set; } = String.Empty;
        public String PackageBIN_ProductVersion { get; protected set; } = String.Empty;
        public String PackageBIN_PatchNumber { get; protected set; } = String.Empty;

        public String NewVersion_path { get; protected set; } = String.Empty;
        public String NewVersion_ProductVersion { get; protected set; } = String.Empty;
        public String NewVersion_PatchNumber { get; protected set; } = String.Empty;

        public String[] LicenceIDs { get; protected set; } = new string[] { };

        public String[] DbConnectStrings { get; protected set; } = new string[] { };
        public String[] DbPasswords { get; protected set; } = new string[] { };

         
        /// <summary>
        /// These letters are the type codes read from the install log and mapped in LogReviewList.
        /// </summary>
        public enum InstallBatchType
        {
            I    // instalace nove verze
            , P  // update patch
            , C  // instalace nove verze = klientska cast
            , B  // update = aktualizace bin
        }


        public UpdateServiceControl()
        {
            ConnectString = string.Empty;
            DbConnected = false;
            ErrorMessage = string.Empty;

            RootFenixInstallPath = string.Empty;
            FenixInstallState = string.Empty;
        }

        public bool ConnectToDatabase(string connectString)
        {
            // A string starting with "odbc;", ignoring case and leading spaces, goes to
            // SpojeniDb.GetNetConstrFromDsnConnect and its result is stored. Any other string is
            // stored as given, and a null argument throws here.
            if (connectString.ToLower().Trim().StartsWith("odbc;"))
            {
                // je definovano jmeno DSN !!!
                ConnectString = SpojeniDb.GetNetConstrFromDsnConnect(connectString);
            }
            else
            {
                ConnectString = connectString;
            }
            string dbErrorMesg = string.Empty;
            // Each call overwrites DbConnected and ErrorMessage. ConnectString keeps the new value
            // even when verification fails.
            this.DbConnected = SpojeniDb.VerifyConnString(ConnectString, ref dbErrorMesg, false);
            ErrorMessage = dbErrorMesg;
            return DbConnected;
        }

        public void ShowInstallLogListView()
        {
            // Does nothing when not connected; otherwise the modal dialog blocks until it is
            // closed.
            if (this.DbConnected)
            {
                frmDbLogView vf = new frmDbLogView(ConnectString);
                vf.ShowDialog();
            }
        }

        public void DetectFenixInstallState()
        {
            var itool = new InstallationTools();
            string installPath = string.Empty;
            MsiInstallState instalState = itool.DetectFenixInstallState(ref installPath);

            RootFenixInstallPath = installPath;
            FenixInstallState = Convert.ToString(instalState);


            // A UNC path is labelled Network without using DriveInfo. Other paths report the
            // DriveType of their root as text.
            if (installPath.StartsWith(@"\\")) { RootFenixInstallDriveType = "Network"; }
            else
            {
                var drive = new System.IO.DriveInfo(Path.GetPathRoot(installPath));
                RootFenixInstallDriveType = Convert.ToString(drive.DriveType);
            }

        }

        public string ShowFolderBrowserDialog(String selectedPath, Boolean showNewFolderButton, String description)
        {
            var fbd = new System.Windows.Forms.FolderBrowserDialog() { SelectedPath = selectedPath, ShowNewFolderButton = showNewFolderButton, Description = description };
            // Cancel yields an empty string; any other result returns the chosen path.
            if (fbd.ShowDialog() == DialogResult.Cancel) { return String.Empty; }
            return fbd.SelectedPath;
            
        }

        public bool FillValuesFromClientInstallConfiguration()
        {
            try
            {
                // The configuration is static, so it is loaded once and shared by all instances;
                // later calls reuse it without rereading the file.
                if (ConfigurationManager.ClientInstallConfiguration == null)
                {
                    ConfigurationManager.ReadClientInstallConfiguration();
                    if (ConfigurationManager.ClientInstallConfiguration == null)
                    {
                        return false;
                    }
                }

                // If a section such as PackageBIN or NewVersion is null, the exception becomes
                // false in the catch. Properties assigned before that point keep their new values.
                PackageBIN_link = ConfigurationManager.ClientInstallConfiguration.PackageBIN.link;
                PackageBIN_ProductVersion = ConfigurationManager.ClientInstallConfiguration.PackageBIN.ProductVersion;
                PackageBIN_PatchNumber = ConfigurationManager.ClientInstallConfiguration.PackageBIN.PatchNumber;

                NewVersion_path = ConfigurationManager.ClientInstallConfiguration.NewVersion.path;
                NewVersion_ProductVersion = ConfigurationManager.ClientInstallConfiguration.NewVersion.ProductVersion;
                NewVersion_PatchNumber = ConfigurationManager.ClientInstallConfiguration.NewVersion.PatchNumber;

                var licencIDs = new String[] { };
                Int32 cnti = 0;
                foreach (var iDs in ConfigurationManager.ClientInstallConfiguration.LicenceIDs)
                {
                    cnti += 1;
                    Array.Resize(ref licencIDs, cnti);
                    licencIDs[cnti-1] = iDs;
                }
                LicenceIDs = licencIDs;

                var conStrings = new String[] { };
                var conPass = new String[] { };
                cnti = 0;
                foreach (var con in ConfigurationManager.ClientInstallConfiguration.DBConnects)
                {
                    cnti += 1;
                    Array.Resize(ref conStrings, cnti);
                    Array.Resize(ref conPass, cnti);

                    conStrings[cnti - 1] = con.ConnectString;
                    // DbPasswords stays index-aligned with DbConnectStrings, one entry per
                    // DBConnect, and holds DbPwd as read.
                    conPass[cnti - 1] = con.DbPwd;
                }
                DbConnectStrings = conStrings;
                DbPasswords = conPass;
                return true;
            }
            catch
            {
                return false;
            }

        }
    }
}
