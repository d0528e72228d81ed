/*
 * Asks Windows Installer where the executable component of the Fenix product is installed. It
 * returns the install state and passes the containing folder back through a ref parameter.
 */
namespace Syvafen.Fenix.UpdateServiceControl
{
    using System.Windows.Forms;
    using WindowsInstaller;
    using System.IO;

    /// <summary>
    /// Summary description for Installation.
    /// </summary>
    internal class InstallationTools
    {
        private const string FenixProductCode = @"AE81B074-5F28-11D5-BC42-005004693E0C"; 
        private const  string FenixExeComponentId = @"402034D7-6DE1-11D4-81FE-0050042E75FF"; 
        
        public MsiInstallState DetectFenixInstallState(ref string RootComponentInstallPath)
        {
            return DetectProductInstallState(FenixProductCode, FenixExeComponentId, ref RootComponentInstallPath);
        }

        private MsiInstallState DetectProductInstallState(string ProductCode
                                                         , string RootComponentId
                                                         , ref string RootComponentInstallPath)
        {
            // MSI takes product and component codes as braced GUID strings, so the braces are
            // added here.
            string fullProductCode = "{" + ProductCode + "}";
            string fullRootComponentId = "{" + RootComponentId + "}";

            // The buffer and its length start at 260 characters. The call sets cchPathBuf to the
            // length of the returned path, which is then used to cut the padded buffer.
            uint cchPathBuf = 260;
            string pathBuf = "".PadRight(260);

            try
            {
                var installState = MsiInterop.MsiGetComponentPath(fullProductCode, fullRootComponentId, pathBuf, ref cchPathBuf);
                if (cchPathBuf != 0)
                {
                    // The component path names the executable file, so GetDirectoryName drops the
                    // file name and keeps its folder.
                    RootComponentInstallPath = System.IO.Path.GetDirectoryName(pathBuf.Substring(0, (int)cchPathBuf));
                }
                else
                {
                    RootComponentInstallPath = string.Empty;
                }
                return installState;
            }
            catch
            {
                // Any interop failure is reported as Unknown with an empty path instead of
                // propagating.
                RootComponentInstallPath = string.Empty;
                return MsiInstallState.Unknown;
            }
        }


    }
} // namespace end
