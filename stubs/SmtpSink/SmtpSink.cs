// Stand-in for a mail server (the suite's e-mail of temporary passwords): an SMTP sink on 127.0.0.1 that
// accepts every message (HELO/EHLO, MAIL, RCPT, DATA, RSET, NOOP, QUIT), keeps it in Messages and writes
// it as an .eml file into the folder given (default: mail beside the program).
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace SmtpSink
{
    public class Message
    {
        public string From;
        public List<string> To = new List<string>();
        public string Data;
    }

    public class SmtpServer
    {
        private readonly TcpListener listener;
        private readonly string folder;
        public readonly List<Message> Messages = new List<Message>();

        public SmtpServer(int port, string folder)
        {
            this.folder = folder;
            Directory.CreateDirectory(folder);
            listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            new Thread(Accept) { IsBackground = true }.Start();
        }

        public void Stop()
        {
            listener.Stop();
        }

        public static int Main(string[] args)
        {
            int port = args.Length > 0 ? int.Parse(args[0]) : 2525;
            string folder = args.Length > 1 ? args[1] : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "mail");
            new SmtpServer(port, folder);
            Console.WriteLine("SMTP sink on 127.0.0.1:" + port + ", mail into " + folder);
            Thread.Sleep(Timeout.Infinite);
            return 0;
        }

        private void Accept()
        {
            while (true)
            {
                TcpClient client;
                try { client = listener.AcceptTcpClient(); }
                catch (Exception) { return; }
                new Thread(() => Serve(client)) { IsBackground = true }.Start();
            }
        }

        private void Serve(TcpClient client)
        {
            using (client)
            using (var stream = client.GetStream())
            {
                var reader = new StreamReader(stream, Encoding.UTF8);
                var writer = new StreamWriter(stream, new UTF8Encoding(false)) { NewLine = "\r\n", AutoFlush = true };
                writer.WriteLine("220 localhost SMTP sink");
                var message = new Message();
                string line;
                while ((line = reader.ReadLine()) != null)
                {
                    string verb = line.Length >= 4 ? line.Substring(0, 4).ToUpperInvariant() : line.ToUpperInvariant();
                    switch (verb)
                    {
                        case "EHLO":
                            writer.WriteLine("250-localhost");
                            writer.WriteLine("250 8BITMIME");
                            break;
                        case "HELO":
                        case "NOOP":
                            writer.WriteLine("250 OK");
                            break;
                        case "MAIL":
                            message = new Message { From = Address(line) };
                            writer.WriteLine("250 OK");
                            break;
                        // RCPT is accepted even before any MAIL, adding to an empty Message; a
                        // real SMTP server answers such a sequence with 503.
                        case "RCPT":
                            message.To.Add(Address(line));
                            writer.WriteLine("250 OK");
                            break;
                        case "RSET":
                            message = new Message();
                            writer.WriteLine("250 OK");
                            break;
                        case "DATA":
                            writer.WriteLine("354 End data with <CR><LF>.<CR><LF>");
                            var data = new StringBuilder();
                            // If the connection closes before the lone "." line, the part read so
                            // far is still kept and written as a message, while a real SMTP server
                            // discards an unfinished DATA.
                            while ((line = reader.ReadLine()) != null && line != ".")
                                data.Append(line.StartsWith("..") ? line.Substring(1) : line).Append("\r\n");
                            message.Data = data.ToString();
                            lock (Messages)
                            {
                                Messages.Add(message);
                                File.WriteAllText(Path.Combine(folder, DateTime.Now.ToString("yyyyMMddHHmmssfff") + "_" + Messages.Count + ".eml"), message.Data);
                            }
                            writer.WriteLine("250 OK queued");
                            break;
                        case "QUIT":
                            writer.WriteLine("221 Bye");
                            return;
                        default:
                            writer.WriteLine("502 Command not implemented");
                            break;
                    }
                }
            }
        }

        private static string Address(string line)
        {
            int start = line.IndexOf('<'), end = line.IndexOf('>');
            return start >= 0 && end > start ? line.Substring(start + 1, end - start - 1) : line.Substring(line.IndexOf(':') + 1).Trim();
        }
    }
}
