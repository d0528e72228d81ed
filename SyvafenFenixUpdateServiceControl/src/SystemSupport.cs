/*
 * Returns the full path of Fenix\UpdateService under the user's temp folder, creating whichever
 * level is missing. It throws if the final folder still does not exist.
 */
namespace Syvafen.Fenix.UpdateServiceControl
{
    using System;
    using System.IO;
    using System.Windows.Forms;

    /// <summary>
    /// Summary description for ThisApplication.
    /// </summary>
    internal class SystemSupport
    {
        public static string GetTempDir()
        {
            DirectoryInfo di = null;
            string dir = Path.GetTempPath();
            di = new DirectoryInfo(dir);
            // GetTempPath ends with a directory separator, so appending the name directly forms
            // the child path.
            dir += "Fenix";
            if (Directory.Exists(dir))
            {
                di = new DirectoryInfo(dir);
            }
            else
            {
                di = di.CreateSubdirectory("Fenix");
            }
            dir += @"\UpdateService";
            if (Directory.Exists(dir))
            {
                di = new DirectoryInfo(dir);
            }
            else
            {
                di = di.CreateSubdirectory("UpdateService");
            }
            if (Directory.Exists(di.FullName))
            {
                return di.FullName;
            }
            throw new Exception("Nezdařilo se vytvořit dočasný adresář!");
        }
    }
} // namespace end
