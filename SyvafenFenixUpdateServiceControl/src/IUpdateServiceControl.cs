/*
 * Declares the COM interface through which outside clients use UpdateServiceControl: connecting to
 * the log database, showing the install log and reading values loaded from the client install
 * configuration.
 */
namespace Syvafen.Fenix.UpdateServiceControl
{
    using System.Runtime.InteropServices;
    using System;
    using System.Windows.Forms;

    using Syvafen.Fenix.SpolecneKlient;
    using WindowsInstaller;


    /// <summary>
    /// This is an IUnknown-based interface with a fixed GUID, so its member order fixes the vtable
    /// layout. Adding or reordering members changes the contract for compiled COM clients.
    /// </summary>
    [Guid("CA8A8CF7-0A02-4C35-980B-C036B382AB41"), ComVisible(true)]
	[InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
	public interface IUpdateServiceControl
	{
		[DispId(1)]
		bool ConnectToDatabase( string connectString );
		[DispId(2)]
		void ShowInstallLogListView();

		[DispId(3)]
		String[] DbConnectStrings { get;}
        [DispId(4)]
        String[] DbPasswords { get; }

        [DispId(5)]
        bool FillValuesFromClientInstallConfiguration();
        [DispId(6)]
        String PackageBIN_link { get; }
        [DispId(7)]
        String PackageBIN_ProductVersion { get; }
        [DispId(8)]
        String PackageBIN_PatchNumber { get; }
        [DispId(9)]
        String NewVersion_path { get; }
        [DispId(10)]
        String NewVersion_ProductVersion { get; }
        [DispId(11)]
        String NewVersion_PatchNumber { get; }
        [DispId(12)]
        String[] LicenceIDs { get; }
    }
}
