using System;
using System.IO;
using System.IO.Pipes;
using System.Text;
using System.Threading;

namespace Syvafen.Fenix.NamedPipesLibrary.Models
{
    public delegate string RetrivePipeCommandEventHandler(string Text);

    /// <summary>
    /// The receiving end: connects to the other side's NamedPipeServer and answers each text it
    /// sends with what the RetrivePipeCommand handler returns. The handler runs on the thread that
    /// called CreateClientIn when that thread has a synchronization context (a form's UI thread).
    /// </summary>
    public class NamedPipeClient
    {
        public event RetrivePipeCommandEventHandler RetrivePipeCommand;

        private volatile bool _cancelled;
        private NamedPipeClientStream _pipe;

        /// <summary>Starts listening on the pipe named as NamedPipeServer.SetName names it.</summary>
        public void CreateClientIn(string appCode, string kind, int instance)
        {
            var pipeName = NamedPipeServer.PipeName(appCode, kind, instance);
            var context = SynchronizationContext.Current;
            new Thread(() => Listen(pipeName, context)) { IsBackground = true }.Start();
        }

        private void Listen(string pipeName, SynchronizationContext context)
        {
            // connects again whenever the other side goes away, until cancelled
            while (!_cancelled)
            {
                try
                {
                    using (_pipe = new NamedPipeClientStream(".", pipeName, PipeDirection.InOut))
                    {
                        // a short wait at a time, so that a cancel is seen
                        try { _pipe.Connect(100); } catch (TimeoutException) { continue; }
                        var reader = new BinaryReader(_pipe, Encoding.UTF8, true);
                        var writer = new BinaryWriter(_pipe, Encoding.UTF8, true);
                        while (!_cancelled)
                        {
                            var text = reader.ReadString();
                            string answer = null;
                            if (context != null) context.Send(_ => answer = RetrivePipeCommand?.Invoke(text), null);
                            else answer = RetrivePipeCommand?.Invoke(text);
                            writer.Write(answer ?? "");
                            writer.Flush();
                        }
                    }
                }
                catch (IOException) { }
                catch (ObjectDisposedException) { }
            }
        }

        /// <summary>Stops listening; closePipe also drops the connection at once, so the other side sees it gone.</summary>
        public void CancelClientPipe(bool closePipe)
        {
            _cancelled = true;
            if (closePipe) try { _pipe?.Dispose(); } catch { }
        }
    }
}
