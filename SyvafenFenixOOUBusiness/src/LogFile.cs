/*
 * Helpers that log application start and finish by passing a fixed banner line and a message to
 * LogToFile, using the log file name held by FenixClient.
 */
using Syvafen.Fenix.OOU.Business;
using System.Security;
using System.Security.Principal;

namespace Syvafen.Fenix.OOU.Business
{
    public static class LogFile
    {
        private const string uvodniRetezec = "====================================================================================================";
        public static void LogToFile(string LogFileName, string Text, bool NaNovyRadek = true, bool IncludeTime = false)
        {
            var fileName = LogFileName;
            // Returns early on an empty file name.
            if (fileName == "")
                return;
        }
        /// <summary>
        /// Writes the message first and then the banner, the reverse of LogStartToFile, so that
        /// each run is enclosed by banner lines.
        /// </summary>
        public static void LogFinishToFile()
        {
            LogToFile(FenixClient.Instance.LogFileName, "Uzavření aplikace", true, true);
            LogToFile(FenixClient.Instance.LogFileName, uvodniRetezec);
        }
        public static void LogStartToFile()
        {
            LogToFile(FenixClient.Instance.LogFileName, uvodniRetezec);
            LogToFile(FenixClient.Instance.LogFileName, "Spuštění aplikace", true, true);
        }
    }
}
