/*
 * Dual COM interface, with a fixed Guid, through which Connector is reached. Callers run
 * Initialize or InitializeSql first and then the operations, which take the IČ as an 8-byte
 * floating-point value.
 */
using System;
using System.Runtime.InteropServices;

namespace Syvafen.Fenix.OOU.Connector
{
    [ComVisible(true)]
    [Guid("ABA698CB-CA74-4B25-A4B9-F419CBA07FA6")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IConnector
    {
        bool Initialized { get; }

        string GConnect { get; }

        string AppName { get; }

        string UserName { get; }

        string ConnectionStringFenix { get; }

        void Initialize(string gConnect, string appName, string userName);

        void InitializeSql(string sqlConnectionStr, string appName, string userName);

        void ZobrazTiskAgendovehoListu([MarshalAs(UnmanagedType.R8)]double icMajitel);

        void ZobrazFormularAgendovehoListu([MarshalAs(UnmanagedType.R8)]double icMajitel, bool povolitEditaci);

        void EditujSpravceZpracovateleZdrojePrijemce([MarshalAs(UnmanagedType.R8)]double icMajitel);
    }
}
