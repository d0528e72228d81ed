/*
 * Forwards COM database connection settings to the library Connection class, synchronously on the
 * caller's thread.
 */
using System;
using System.Runtime.InteropServices;
using Syvafen.Fenix.Security;
using System.Runtime.InteropServices;

namespace Syvafen.Fenix.Security.COM
{
    [ComVisible(true)]
    [Guid("A712539A-2CDD-43D7-B6AF-20221FDA2F4D")]
    [ClassInterface(ClassInterfaceType.None)]
    public class Connection : IConnection
    {
        public void SetDbConnection(string provider, string server, string database, string dbLogin, string dbLoginPWD, string moduleShortcut)
        {
            // Built with initialization skipped and dropped after the call; this COM object keeps
            // no state of its own.
            var connection = new Syvafen.Fenix.Security.Connection(skipInitialization: true);
            connection.SetDbConnection(provider, server, database, dbLogin, dbLoginPWD, moduleShortcut);
        }
    }
}
