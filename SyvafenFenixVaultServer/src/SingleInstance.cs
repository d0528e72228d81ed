using System.IO;
using System.Security.Principal;
using System.Threading;

namespace Syvafen.Fenix.VaultServer
{
    internal static class SingleInstance
    {
        private static Mutex _mutex;
        private static FileStream _lock;

        /// <summary>
        /// The mutex name carries the user SID, so each user gets one instance within the Local
        /// session namespace.
        /// </summary>
        internal static bool AcquireForUser(out string mutexName)
        {
            // keep only ONE instance per-user, VB6 i manuelno
            mutexName = @"Local\Syvafen.Fenix.VaultServer." + PipeUtil.GetUserSid();

            // Mono's named mutexes reach no other process: on Unix a lock on a per-user file in the
            // temp folder (fcntl, freed when the process ends) keeps the one instance.
            if (PipeUtil.Unix)
            {
                try { _lock = new FileStream(Path.Combine(Path.GetTempPath(), mutexName.Replace('\\', '_')), FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite); _lock.Lock(0, 1); return true; }
                catch { _lock?.Dispose(); _lock = null; return false; }
            }

            bool createdNew;
            // Requests initial ownership; createdNew is false when another process already holds
            // the name.
            _mutex = new Mutex(true, mutexName, out createdNew);

            if (!createdNew)
            {
                // Neko je vec jedan tu po danom userId
                try { _mutex.Dispose(); } catch { }
                _mutex = null;
                return false;
            }
            return true;
        }

        internal static void Release()
        {
            // Releasing can throw if called from another thread than the one that created it;
            // errors are ignored.
            try { _mutex?.ReleaseMutex(); } catch { }
            try { _mutex?.Dispose(); } catch { }
            _mutex = null;
            try { _lock?.Dispose(); } catch { }
            _lock = null;
        }
    }
}
