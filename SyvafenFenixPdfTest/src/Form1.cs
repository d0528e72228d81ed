/*
 * A test window for the PDF library. Each button handler reads paths from the text boxes, creates
 * a new Pdf object for that click and calls one library operation: listing, extracting or adding
 * attachments, converting to PDF/A, or reading the version. Apart from the version check, each one
 * shows the returned VysledekStatus in a message box. txtPathNamePdf is the source file for every
 * operation. btnOtevrit_Click derives the output and attachment-folder paths from it.
 * lstSeznamPriloh holds either names read from the PDF or files picked for attaching. One
 * openFileDialog1 is shared, so each handler resets its filter. Form1_Load must fill
 * cmbCompatibility before a conversion can start.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

using Syvafen.Fenix.Pdf.Classes;
using Syvafen.Fenix.Pdf.Enums;

namespace Syvafen.Fenix.PdfTest
{
    public partial class Form1 : Form
    {
        public Form1()
        {
            InitializeComponent();
        }

        private void btnPrilohy_Click(object sender, EventArgs e)
        {
            if (txtPathNamePdf.Text.Length > 0)
            {
                string pathNameFilePdf = txtPathNamePdf.Text.Trim();
                string pathNameFileNewPdf = string.Empty;

                Pdf.Classes.Pdf dokument = new Pdf.Classes.Pdf();

                VysledekStatus stavPrec = dokument

                .GetFileAttachments(pathNameFilePdf);

                // Any status other than Error fills the list. The list is cleared only when
                // FileAttachments is non-null, so a null array leaves earlier entries in place.
                if (stavPrec.Status != EnStatus.Error)
                {
                    FileAttachment[] fa = stavPrec.FileAttachments;
                    if (fa != null)
                    {
                        lstSeznamPriloh.Items.Clear();
                        for (int i = 0; i < fa.Count(); i++)
                        {
                            // Only the FileName of each attachment is listed, not its content.
                            lstSeznamPriloh.Items.Add(fa[i].FileName);
                        }
                    }
                    MessageBox.Show("Funkce Pdf.Classes.Pdf dokument.GetFileAttachments" +
                        " dopadla s výsledkem " + stavPrec.GetStatusString(stavPrec.Status) +
                        ". Bližší popis: " + stavPrec.Popis);
                }
                else
                {
                    MessageBox.Show("Funkce Pdf.Classes.Pdf dokument.GetFileAttachments" +
                        " dopadla s výsledkem " + stavPrec.GetStatusString(stavPrec.Status) +
                        ". Bližší popis: " + stavPrec.Popis);
                }


            }
        }
       
        private void btnOtevrit_Click(object sender, EventArgs e)
        {
            // The filter is set on every call because btnSeznamPrilohPridat_Click switches the
            // shared dialog to all files.
            openFileDialog1.Filter = "pdf (*.pdf)|*.pdf"; 
            // When the current path points to an existing file, the dialog opens in its folder
            // with that file preselected.
            if (txtPathNamePdf.Text.Trim().Length > 0 && System.IO.File.Exists(txtPathNamePdf.Text.Trim()))
            {
                System.IO.FileInfo fi = new System.IO.FileInfo(txtPathNamePdf.Text.Trim());
                openFileDialog1.InitialDirectory = fi.Directory.FullName;
                openFileDialog1.FileName = fi.FullName;
            }
            openFileDialog1.RestoreDirectory = true;

            if (openFileDialog1.ShowDialog() == DialogResult.OK)
            {
                string pathNameFilePdf = openFileDialog1.FileName;

                txtPathNamePdf.Text = pathNameFilePdf;

                string pathNameOutFilePdf = pathNameFilePdf;

                string newSafeFileName = openFileDialog1.SafeFileName;

                // Example: picking D:\x\faktura.pdf gives the safe name faktura.pdf. Stripping the
                // extension leaves faktura, and appending New.pdf gives D:\x\fakturaNew.pdf as the
                // default output path.
                newSafeFileName = newSafeFileName.Replace(".pdf", string.Empty);
                newSafeFileName = newSafeFileName.Replace(".PDF", string.Empty);

                newSafeFileName = newSafeFileName + "New.pdf";

                pathNameOutFilePdf = pathNameOutFilePdf.Replace(openFileDialog1.SafeFileName, newSafeFileName);
                txtPathNameNewPdf.Text = pathNameOutFilePdf;

                System.IO.FileInfo fi = new System.IO.FileInfo(txtPathNamePdf.Text.Trim());

                // The extraction folder defaults to a PrilohyPDF subfolder next to the chosen PDF.
                txtPathAttachements.Text = System.IO.Path.Combine(fi.Directory.FullName, "PrilohyPDF");
            }
        }

        private void btnSeznamPriloh_Click(object sender, EventArgs e)
        {
            lstSeznamPriloh.Items.Clear();
        }

        private void btnSeznamPrilohPridat_Click(object sender, EventArgs e)
        {
            openFileDialog1.Filter = "all files (*.*)|*.*"; 
            if (txtPathNamePdf.Text.Trim().Length > 0 && System.IO.File.Exists(txtPathNamePdf.Text.Trim()))
            {
                System.IO.FileInfo fi = new System.IO.FileInfo(txtPathNamePdf.Text.Trim());
                openFileDialog1.InitialDirectory = fi.Directory.FullName;
                openFileDialog1.FileName = fi.FullName;
            }
            openFileDialog1.RestoreDirectory = true;
            // Multiselect stays true on the shared dialog after this handler runs, including for
            // later use by btnOtevrit_Click.
            openFileDialog1.Multiselect = true;

            if (openFileDialog1.ShowDialog() == DialogResult.OK)
            {

                foreach (string filename in openFileDialog1.FileNames)
                {
                    // Full paths are added, next to any bare names left from btnPrilohy_Click.
                    // AttachFiles receives whatever strings the list holds.
                    lstSeznamPriloh.Items.Add(filename);
                }
            }
        }

        private void btnPrilohyDoPdf_Click(object sender, EventArgs e)
        {
            // Nothing happens unless a source path is entered and the list has at least one entry.
            if ((txtPathNamePdf.Text.Length > 0) && (lstSeznamPriloh.Items.Count > 0))
            {
                string pathNameFilePdf = txtPathNamePdf.Text.Trim();
                string pathNameFileNewPdf = txtPathNameNewPdf.Text.Trim();

                string chybovaHlaska = string.Empty;

                Pdf.Classes.Pdf dokument = new Pdf.Classes.Pdf();

                List<string> listFileNames = new List<string>();

                // Each list item is cast to string by the foreach, which holds because both
                // handlers that fill the list add strings.
                foreach (string item in lstSeznamPriloh.Items)
                {
                    listFileNames.Add(item);
                }

                VysledekStatus stavPrec = dokument

                .AttachFiles(pathNameFilePdf, pathNameFileNewPdf, listFileNames.ToArray());

                MessageBox.Show("Funkce Pdf.Classes.Pdf dokument.AttachFiles" +
                   " dopadla s výsledkem " + stavPrec.GetStatusString(stavPrec.Status) +
                   ". Bližší popis: " + stavPrec.Popis);
            }
        }

        private void btnPrilohyDoAdresare_Click(object sender, EventArgs e)
        {
            if (txtPathNamePdf.Text.Length > 0)
            {
                string pathNameFilePdf = txtPathNamePdf.Text.Trim();
                string pathAttachements = txtPathAttachements.Text.Trim();

                Pdf.Classes.Pdf dokument = new Pdf.Classes.Pdf();

                VysledekStatus stavPrec = dokument

                .PutFileAttachmentsToFileDirection(pathNameFilePdf, pathAttachements);


                MessageBox.Show("Funkce Pdf.Classes.Pdf dokument.PutFileAttachmentsToFileDirection" +
                  " dopadla s výsledkem " + stavPrec.GetStatusString(stavPrec.Status) +
                  ". Bližší popis: " + stavPrec.Popis);
            }
        }

        private void btnKonverzeDoPdfA_Click(object sender, EventArgs e)
        {
            // An index above 0 is required, so the first Compatibility value never starts a
            // conversion.
            if ((txtPathNamePdf.Text.Length > 0) && (cmbCompatibility.SelectedIndex > 0))
            {
                // SelectedItem is the boxed enum value, because the combo is bound to
                // Enum.GetValues.
                Compatibility comp = (Compatibility)cmbCompatibility.SelectedItem;

                string compText = comp.ToString();

                string pathNameFilePdf = txtPathNamePdf.Text.Trim();
                string pathNameFileNewPdfA = pathNameFilePdf;

                // The output name inserts the compatibility name before the extension. Example:
                // with value X, D:\a\f.pdf becomes D:\a\fX.pdf, while D:\a\f.PDF becomes
                // D:\a\fXA.PDF. With neither extension, the output path equals the input path.
                if(pathNameFilePdf.Contains(".pdf"))
                    pathNameFileNewPdfA = pathNameFilePdf.Replace(".pdf", compText + ".pdf");
                else if (pathNameFilePdf.Contains(".PDF"))
                    pathNameFileNewPdfA = pathNameFilePdf.Replace(".PDF", compText + "A.PDF");

                // The path is displayed before the conversion runs, whatever its result.
                txtPathNamePdfA.Text = pathNameFileNewPdfA;


                Pdf.Classes.Pdf dokument = new Pdf.Classes.Pdf();

                VysledekStatus stavPrec = dokument

                .ConvertPdfToPdfA(pathNameFilePdf, pathNameFileNewPdfA, comp);
                // Both branches show the same message, so only the text tells success apart.
                if (stavPrec.Status == EnStatus.OK)
                {
                    MessageBox.Show("Funkce Pdf.Classes.Pdf dokument.ConvertPdfToPdfA" +
                      " dopadla s výsledkem " + stavPrec.GetStatusString(stavPrec.Status) +
                      ". Bližší popis: " + stavPrec.Popis);
                }
                else
                {
                    MessageBox.Show("Funkce Pdf.Classes.Pdf dokument.ConvertPdfToPdfA" +
                      " dopadla s výsledkem " + stavPrec.GetStatusString(stavPrec.Status) +
                      ". Bližší popis: " + stavPrec.Popis);
                }
            }
        }

        private void Form1_Load(object sender, EventArgs e)
        {
            // Binding the enum values fills the combo in enum declaration order.
            cmbCompatibility.DataSource = Enum.GetValues(typeof(Compatibility));
            // Index 3 needs at least four Compatibility values, otherwise the assignment throws.
            cmbCompatibility.SelectedIndex = 3;

        }

        private void btnVerzePdf_Click(object sender, EventArgs e)
        {
            if (txtPathNamePdf.Text.Length > 0)
            {
                string pathNameFilePdf = txtPathNamePdf.Text.Trim();
                Pdf.Classes.Pdf dokument = new Pdf.Classes.Pdf();
                // The version is returned directly as an enum rather than inside a VysledekStatus,
                // so no status text is shown.
                EnPdfVersion PremiaVerPdf = dokument.GetPdfVersion(pathNameFilePdf);
                MessageBox.Show("Verze souboru PDF: " + PremiaVerPdf.ToString());                
            }
        }
    }
}
