/*
 * Contract that ConnectorVB6 implements: a parameterless Initialize, to be called before the print
 * and form operations.
 */
using System.Runtime.InteropServices;

namespace Syvafen.Fenix.OOU.Connector
{
    public interface IConnectorVB6
    {
        bool Initialized { get; }

        string GConnect { get; }

        string AppName { get; }

        string UserName { get; }

        string ConnectionStringFenix { get; }

        void Initialize();

        void ZobrazTiskAgendovehoListu([MarshalAs(UnmanagedType.R8)]double icMajitel);

        void ZobrazFormularAgendovehoListu([MarshalAs(UnmanagedType.R8)]double icMajitel, bool povolitEditaci);
    }
}
