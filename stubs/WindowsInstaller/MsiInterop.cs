// Stand-in for the WindowsInstaller P/Invoke wrapper over msi.dll (Windows only), with the member that
// 069 UpdateServiceControl calls. The installed products' component paths, which Windows Installer keeps
// in its own store, are read from the file msi-components.txt beside this assembly, one per line:
// {ProductCode};{ComponentId};path of the component's key file
using System;
using System.IO;

namespace WindowsInstaller
{
    public enum MsiInstallState
    {
        NotUsed = -7,
        BadConfig = -6,
        Incomplete = -5,
        SourceAbsent = -4,
        MoreData = -3,
        InvalidArg = -2,
        Unknown = -1,
        Broken = 0,
        Advertised = 1,
        Absent = 2,
        Local = 3,
        Source = 4,
        Default = 5,
    }

    public static class MsiInterop
    {
        public static string ComponentsFile
        {
            get { return Path.Combine(Path.GetDirectoryName(typeof(MsiInterop).Assembly.Location), "msi-components.txt"); }
        }

        /// <summary>
        /// As msi.dll's MsiGetComponentPath: writes the key file's path into pathBuf (the caller's buffer)
        /// and its length into pathBufSize; Local when the file is there, Absent when it is gone, Unknown for
        /// a component the product does not have, MoreData when the buffer is too small.
        /// </summary>
        public static unsafe MsiInstallState MsiGetComponentPath(string product, string component, string pathBuf, ref uint pathBufSize)
        {
            if (File.Exists(ComponentsFile))
            {
                foreach (string line in File.ReadAllLines(ComponentsFile))
                {
                    string[] parts = line.Split(new[] { ';' }, 3);
                    if (parts.Length < 3 || !string.Equals(parts[0], product, StringComparison.OrdinalIgnoreCase) || !string.Equals(parts[1], component, StringComparison.OrdinalIgnoreCase))
                        continue;
                    string path = parts[2];
                    uint size = pathBufSize;
                    pathBufSize = (uint)path.Length;
                    if (pathBuf == null || path.Length >= size || path.Length > pathBuf.Length)
                        return MsiInstallState.MoreData;
                    fixed (char* buffer = pathBuf)
                    {
                        for (int i = 0; i < path.Length; i++) buffer[i] = path[i];
                        if (path.Length < pathBuf.Length) buffer[path.Length] = '\0';
                    }
                    return File.Exists(path) ? MsiInstallState.Local : MsiInstallState.Absent;
                }
            }
            pathBufSize = 0;
            return MsiInstallState.Unknown;
        }
    }
}
