/*
 * Lazily creates one diagnostic listener named MassTransit on first access.
 */
namespace ALTEVO.Core.Messaging.Diagnostics;

using System.Diagnostics;

public static class MessagingDiagnosticListener
{
    internal static readonly Lazy<DiagnosticListener> Default = new(() => new DiagnosticListener("MassTransit"));
}
