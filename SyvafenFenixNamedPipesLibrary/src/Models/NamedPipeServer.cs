using System.IO;
using System.IO.Pipes;
using System.Text;
using System.Threading.Tasks;

namespace Syvafen.Fenix.NamedPipesLibrary.Models
{
    /// <summary>
    /// The sending end between an app and its launcher: makes the pipe, waits for the other side's
    /// NamedPipeClient to connect, then sends texts one after another over that connection, each
    /// answered by the other side's RetrivePipeCommand handler.
    /// </summary>
    public class NamedPipeServer
    {
        private string _pipeName;
        private NamedPipeServerStream _pipe;
        private Task<string> _last = Task.FromResult("");

        /// <summary>The pipe "Syvafen.Fenix.{appCode}.{kind}", with ".{instance}" when instance is 0 or more.</summary>
        public void SetName(string appCode, string kind, int instance)
        {
            _pipeName = PipeName(appCode, kind, instance);
        }

        internal static string PipeName(string appCode, string kind, int instance)
        {
            return "Syvafen.Fenix." + appCode + "." + kind + (instance >= 0 ? "." + instance : "");
        }

        /// <summary>Sends the text once the other side is there; the task gives its answer.</summary>
        public Task<string> SendWithResponse(string text)
        {
            // queued behind the texts sent before, so they arrive in the order sent
            lock (this) return _last = _last.ContinueWith(_ => Send(text), TaskScheduler.Default);
        }

        /// <summary>Sends the text without waiting for the answer.</summary>
        public void SendWithResponseCommand(string text)
        {
            SendWithResponse(text);
        }

        /// <summary>Sends "name=value" without waiting for the answer.</summary>
        public void SendNamedValue(string name, string value)
        {
            SendWithResponse(name + "=" + value);
        }

        private string Send(string text)
        {
            if (_pipe == null)
            {
                _pipe = new NamedPipeServerStream(_pipeName, PipeDirection.InOut, 1);
                _pipe.WaitForConnection();
            }
            // length-prefixed UTF-8 both ways (Unix pipes carry bytes, not messages)
            var writer = new BinaryWriter(_pipe, Encoding.UTF8, true);
            writer.Write(text ?? "");
            writer.Flush();
            return new BinaryReader(_pipe, Encoding.UTF8, true).ReadString();
        }
    }
}
