/*
 * Runs one whole report through UiGenerator: it loads the template RTF, replaces its merge fields
 * from the collection given to the constructor, deletes any earlier output of the same name from
 * the temp folder, saves the result there and can open it. ViewFile opens a file maximized with
 * the program the shell associates with it, or tells the user the file is missing.
 */
using System;
using System.IO;
using System.Diagnostics;

namespace Syvafen.Fenix.RtfGenerator {
    public class Tisk {
        private ColPolozkaSlucovaciPole colPolozkaSlucPole;

        public Tisk(ColPolozkaSlucovaciPole colPolozkaSlucovaciPole) {

            if (colPolozkaSlucovaciPole == null)
            {
                throw new ArgumentNullException(nameof(colPolozkaSlucovaciPole));
            }

            this.colPolozkaSlucPole = colPolozkaSlucovaciPole;
        }

        /// <summary>
        /// Returns the full path of the saved file, or an empty string if deleting or saving
        /// failed.
        /// </summary>
        public string TiskSestavy(string cestaSablony, string nazevSablony, EnFormatPapiru enFormatPapiru, bool showInViewer) {

            UiGenerator generator = new UiGenerator();
            string outputPath = string.Empty;

            // Folder and name are joined as is, so cestaSablony must end with a separator; loading
            // and replacing run outside the try, so their exceptions reach the caller.
            generator.LoadFile(cestaSablony + nazevSablony + ".rtf");
            generator.Nahrad(this.colPolozkaSlucPole);
            var formatPapiru = enFormatPapiru;
            try {
                deleteReportFromTemp(nazevSablony + "_vysl.rtf");
                outputPath = generator.SaveFileToTemp(nazevSablony + "_vysl.rtf", formatPapiru);
                if (showInViewer) {
                    generator.ViewFileFromTemp(nazevSablony + "_vysl.rtf");

                }
            }
            catch (Exception exception) {
                System.Windows.Forms.MessageBox.Show(exception.ToString());
            }

            return outputPath;
        }

        static void deleteReportFromTemp(string fileName) {
            //smazani reportu docasneho z adresare
            FileInfo fi = new FileInfo(Path.Combine(Path.GetTempPath(), fileName));
            if (fi.Exists) {
                // Resetting the attributes to Archive clears ReadOnly, without which Delete would
                // throw for a read-only file.
                fi.Attributes = FileAttributes.Archive;
                fi.Delete();
            }
        }

        internal static void ViewFile(string NazevSouboru) {
            if (File.Exists(NazevSouboru)) {
                using (Process obj = new Process()) {
                    obj.StartInfo.FileName = NazevSouboru;

                    obj.StartInfo.Verb = "Open";

                    obj.StartInfo.CreateNoWindow = false;

                    obj.StartInfo.WindowStyle = ProcessWindowStyle.Maximized;

                    obj.Start();
                }
            }
            else {
                System.Windows.Forms.MessageBox.Show("Soubor nenalezen " + NazevSouboru, "Soubor nenalezen");
            }
        }
    }
}
