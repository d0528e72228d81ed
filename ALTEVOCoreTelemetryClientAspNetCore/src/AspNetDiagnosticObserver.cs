/*
 * Attaches a new AltevoKeyValueObserver to each diagnostic listener named Microsoft.AspNetCore or
 * HttpHandlerDiagnosticListener as it appears; every other listener is ignored, and completion and
 * errors are not handled.
 */
using System;
using System.Diagnostics;

namespace ALTEVO.Core.Telemetry.Client.AspNetCore
{
    public class AspNetDiagnosticObserver : IObserver<DiagnosticListener>
    {
        public void OnNext(DiagnosticListener value)
        {
            if (value.Name == "Microsoft.AspNetCore" ||                 // Eventi attività http
                value.Name == "HttpHandlerDiagnosticListener")          // Eventi attività di codice
                value.Subscribe(new AltevoKeyValueObserver());
        }

        public void OnCompleted()
        {
        }

        public void OnError(Exception error)
        {
        }
    }
}
