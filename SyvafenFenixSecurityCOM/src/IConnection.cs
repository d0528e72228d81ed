/*
 * Dual COM interface for database connection setup, callable through its vtable or late-bound
 * through IDispatch; the Guid fixes its COM identity.
 */
using Syvafen.Fenix.Security;
using System;
using System.Runtime.InteropServices;

namespace Syvafen.Fenix.Security.COM
{
    [ComVisible(true)]
    [Guid("A2F53627-B32F-4F70-954A-9CE98E783864")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IConnection
    {
        void SetDbConnection(string provider, string server, string database, string dbLogin, string dbLoginPWD, string moduleShortcut);
    }
}
