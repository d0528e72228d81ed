/*
 * Entry point: notes whether the arguments include --started-by-vb6, which changes the PING reply,
 * then runs the server.
 */
using System;
using System.Linq;

namespace Syvafen.Fenix.VaultServer
{
    public static class Program
    {
        internal static bool StartedFromVB6 { get; private set; }

        public static int Main(string[] args)
        {
            StartedFromVB6 = args.Contains("--started-by-vb6");
            return Server.Run();
        }
    }
}
