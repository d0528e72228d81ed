/*
 * Supplies one shared DiagnosticListener named MongoDB, created lazily on first use, through which
 * command activities are started and stopped.
 */
namespace ALTEVO.Core.Persistence.MongoDb.Telemetry
{
    public static class MongoDbDiagnosticListener
    {
        const string DefaultListenerName = "MongoDB";

        internal static readonly System.Lazy<System.Diagnostics.DiagnosticListener> Default = new System.Lazy<System.Diagnostics.DiagnosticListener>(() => new System.Diagnostics.DiagnosticListener(DefaultListenerName));
    }
}
