/*
 * Wraps the DevExpress PDF processor in a COM-visible class that reads, extracts and embeds
 * attachments, redraws pages into a PDF/A document and reports the version, returning outcomes as
 * VysledekStatus with a Czech description. Reading goes through GetFileAttachments, which loads
 * the file, applies the shared version gate in _TestVerzePdf and copies every attachment out; the
 * directory export builds on that result. Embedding uses the same gate before saving, and its
 * second variant takes paths queued earlier on the instance, so those must be added first.
 * Status-returning methods start from Error and clear it only on success paths.
 */
using Syvafen.Fenix.Pdf.Enums;
using Syvafen.Fenix.Pdf.Interfaces;
using DevExpress.Pdf;
using Microsoft.VisualBasic;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.IO;

using System.Security.Policy;



namespace Syvafen.Fenix.Pdf.Classes
{
    /// <summary>
    /// Exposed to COM with fixed class, interface and event GUIDs; each instance keeps its own list
    /// of queued attachment paths between calls.
    /// </summary>
    [ComClass("6FF8BF55-525D-42F9-9241-46FC6637CB7F", "2F15597D-D5CA-4785-9937-B59B357E4038", "1A013FE7-CA3C-4D39-B471-8F3DCA815B66")]
    [ComVisible(true)]
    [ComDefaultInterface(typeof(IPdf))]
    public class Pdf: IPdf
    {
        /// <summary>
        /// Zapouzdřuje Load na PdfDocumentProcessor
        /// načte daný pdf soubor, a vybere z něj přílohy
        /// pokud nějaké jsou.
        /// .
        /// </summary>
        /// <param name="pathNamePdf">
        /// celý název souboru se zadanou cestou
        /// </param>
        /// <returns>struct - kolekce příloh typu FileAttachment</returns>
        public VysledekStatus GetFileAttachments(string pathNamePdf)
        {
            // Starts as Error, so every return that does not reach the success branch reports
            // failure without setting Status again.
            VysledekStatus vysledekStatus = new VysledekStatus();
            vysledekStatus.Status = EnStatus.Error;

            List<FileAttachment> fileAttachments = new List<FileAttachment>();

            // A missing file ends here with only Popis set and FileAttachments left null.
            if (!System.IO.File.Exists(pathNamePdf))
            {
                vysledekStatus.Popis = "Soubor " + pathNamePdf + " nebyl nalezen.";
                return vysledekStatus;
            }

            // The processor is disposed at the end of the block, after all attachment data has
            // been copied out into FileAttachment objects.
            using (PdfDocumentProcessor processor = new PdfDocumentProcessor())
            {
                // Loads by path, whereas AttachFiles loads from an in-memory copy of the file.
                processor.LoadDocument(pathNamePdf);
                VysledekStatus vysl = new VysledekStatus();
                vysl.Status = EnStatus.Error;

                // The Error initial value is overwritten at once; the gate rejects a null document
                // and versions 1.0 to 1.3, and on rejection its message becomes Popis, to which
                // the no-attachment text below is appended after a line break.
                vysl = this._TestVerzePdf(processor.Document);
                if (vysl.Status == EnStatus.Error)
                {
                    vysledekStatus = vysl;
                }


                if (processor.Document != null 
                    && vysl.Status != EnStatus.Error)
                {

                    // Only documents that pass the version gate get here; with no attachments
                    // Popis stays empty, so the branch below adds no line break before its
                    // message.
                    if (processor.Document.FileAttachments != null && processor.Document.FileAttachments.Count() > 0)
                    {
                        vysledekStatus.Popis = "Soubor " + pathNamePdf + " obsahuje přílohy: ";
                        // Builds a readable list: for attachments a.txt and b.xml the header ends
                        // with ': ', then ' a.txt' and ', b.xml' are added, giving two spaces
                        // before the first name and commas between the rest.
                        Int32 i = 0;
                        foreach (PdfFileAttachment pdfFileAttachment in processor.Document.FileAttachments)
                        {
                            FileAttachment fileAttachment = new FileAttachment();
                            // The FileAttachment setters ignore null for MimeType, FileName and
                            // Description, so a null from the library leaves those as empty
                            // strings.
                            fileAttachment.MimeType = pdfFileAttachment.MimeType;
                            fileAttachment.Data = pdfFileAttachment.Data;
                            fileAttachment.Size = pdfFileAttachment.Size;
                            fileAttachment.FileName = pdfFileAttachment.FileName;
                            fileAttachment.Description = pdfFileAttachment.Description;
                            fileAttachments.Add(fileAttachment);
                            //ziskani popisu
                            if (i == 0)
                            {
                                vysledekStatus.Popis += " ";
                            }
                            else
                            {
                                vysledekStatus.Popis += ", ";
                            }
                            vysledekStatus.Popis += pdfFileAttachment.FileName;
                            i++;
                        }
                    }
                }
            }
            // Status turns OK only when at least one attachment was copied; an empty or rejected
            // document keeps Error, which PutFileAttachmentsToFileDirection uses to skip writing.
            if (fileAttachments.Count > 0)
            {
                vysledekStatus.FileAttachments = fileAttachments.ToArray();
                vysledekStatus.Status = EnStatus.OK;
            }
            else
            {
                if (vysledekStatus.Popis != string.Empty)
                {
                    vysledekStatus.Popis += Environment.NewLine;
                }
                vysledekStatus.Popis += "Soubor " + pathNamePdf + " neobsahuje žádnou přílohu.";
            }

            return vysledekStatus;
        }

        /// <summary>
        /// Extracts every attachment of the PDF into a directory, creating the directory first even
        /// if the PDF later proves missing or empty. Status and Popis come from GetFileAttachments
        /// unless the write loop runs, in which case Popis is replaced with the list of saved
        /// names.
        /// </summary>
        public VysledekStatus PutFileAttachmentsToFileDirection(string pathNamePdf, string pathFileAttachment)
        {
            VysledekStatus vysledekStatus = new VysledekStatus();
            vysledekStatus.Status = EnStatus.Error;
            string popis = string.Empty;

            if (!System.IO.Directory.Exists(pathFileAttachment))
            {
                System.IO.Directory.CreateDirectory(pathFileAttachment);
            }

            vysledekStatus = this.GetFileAttachments(pathNamePdf);
            // Any non-Error result from GetFileAttachments carries at least one attachment, since
            // that method only turns OK after filling the array.
            if (vysledekStatus.Status != EnStatus.Error)
            {
                FileAttachment[] attachments = vysledekStatus.FileAttachments;

                if (attachments != null && attachments.Length > 0)
                {
                    popis = "Do adresáře " + pathFileAttachment + " byly uloženy přílohy: ";
                    // A trailing separator is added so the prefix test below compares whole
                    // directory names: with base C:\out\ a path C:\outer\a.txt does not match,
                    // while the bare C:\out would be a prefix of it.
                    string baseDirectory = Path.GetFullPath(pathFileAttachment);
                    if (!baseDirectory.EndsWith(Path.DirectorySeparatorChar.ToString()))
                    {
                        baseDirectory += Path.DirectorySeparatorChar;
                    }
                    for (Int32 i = 0; i < attachments.Length; i++)
                    {
                        // Attachment names come from the PDF and may contain directory parts;
                        // combining and normalising shows where the file really lands, e.g.
                        // '..\x.txt' under C:\out\ resolves to C:\x.txt and fails the test.
                        string sourceFileName = Path.GetFullPath(Path.Combine(baseDirectory, attachments[i].FileName));
                        // The comparison ignores case. A name leading outside the directory stops
                        // the loop with Error, and files already written for earlier attachments
                        // remain on disk.
                        if (!sourceFileName.StartsWith(baseDirectory, StringComparison.OrdinalIgnoreCase))
                        {
                            vysledekStatus.Status = EnStatus.Error;
                            vysledekStatus.Popis = "Název přílohy " + attachments[i].FileName +
                                " neodkazuje do adresáře " + pathFileAttachment + ".";
                            return vysledekStatus;
                        }
                        // An existing file of the same name is deleted and rewritten, so two
                        // attachments with one name leave only the later one's data.
                        if (System.IO.File.Exists(sourceFileName))
                        {
                            System.IO.File.Delete(sourceFileName);
                        }
                        System.IO.File.WriteAllBytes(sourceFileName, attachments[i].Data);
                        if (i == 0)
                        {
                            popis += " ";
                        }
                        else
                        {
                            popis += ", ";
                        }
                        popis += attachments[i].FileName;
                    }
                    // Reached only when every attachment was written; Popis then lists the names
                    // with the same ' ' and ', ' separators as GetFileAttachments.
                    vysledekStatus.Status = EnStatus.OK;
                    vysledekStatus.Popis = popis;
                }
            }

            return vysledekStatus;
        }

            /// <summary>
            /// Zapouzdřuje Load na PdfDocumentProcessor
            /// načte daný pdf soubor, vloží do něj přílohy 
            /// a uloží jako nový dokument 
            /// .
            /// </summary>
            /// <param name="pathNamePdf">
            /// celý název souboru se zadanou cestou 
            /// z něj budou načteny přílohy
            /// </param>
            /// <param name="pathNameNewPdf">
            /// celý název souboru se zadanou cestou 
            /// kam bude dokument uložen, může to být soubor ve kterém jsou načítány 
            /// </param>
            /// <param name="pathNameFilesToAttach">
            /// celý název souboru se zadanou cestou, které bude vloženy do dokumentu pdf  
            ///  jako přílohy 
            /// </param>
            /// <returns>struct vysledekStatus 
            /// s popisem vysledku a statusem OK; Warning; Error 
            /// </returns>
        public VysledekStatus AttachFiles(string pathNamePdf, string pathNameNewPdf, string[] pathNameFilesToAttach)
        {
            // Validation runs source PDF, then a non-empty path array, then each attachment path;
            // the first failure returns Error with its message before anything is loaded.
            VysledekStatus vysledekStatus = new VysledekStatus();
            vysledekStatus.Status = EnStatus.Error;

            if (!System.IO.File.Exists(pathNamePdf))
            {
                vysledekStatus.Popis = "Soubor " + pathNamePdf + "nebyl nalezen.";
                return vysledekStatus;
            }

            if (pathNameFilesToAttach == null || pathNameFilesToAttach.Count() == 0)
            {
                vysledekStatus.Popis = "Soubor pathNameFilesToAttach neobsahuje žádnou přílohu.";
                return vysledekStatus;
            }

            for (int i = 0; i < pathNameFilesToAttach.Count(); i++)
            {
                if (!System.IO.File.Exists(pathNameFilesToAttach[i]))
                {
                    vysledekStatus.Popis = "Soubor přílohy " + pathNameFilesToAttach[i] + "nebyl nalezen.";
                    return vysledekStatus;
                }
            }


            using (PdfDocumentProcessor processor = new PdfDocumentProcessor())
            {
                // The source is read fully into memory, so the processor holds no handle on
                // pathNamePdf and pathNameNewPdf may name the same file for SaveDocument to
                // overwrite.
                processor.LoadDocument(new MemoryStream(System.IO.File.ReadAllBytes(pathNamePdf)));
                VysledekStatus vysl = new VysledekStatus();
                vysl.Status = EnStatus.Error;

                // Same version gate as GetFileAttachments; a rejected document is neither changed
                // nor saved, and the gate's Error result is returned.
                vysl = this._TestVerzePdf(processor.Document);
                if(vysl.Status == EnStatus.Error)
                {
                    vysledekStatus = vysl;
                }

                if (processor.Document != null 
                    && vysl.Status != EnStatus.Error)
                {
                    for (int i = 0; i < pathNameFilesToAttach.Count(); i++)
                    {
                        FileInfo file = new FileInfo(pathNameFilesToAttach[i]);
                        // Each file is embedded under its name without directory, with a fixed
                        // description and the current local time as creation date.
                        processor.AttachFile(new PdfFileAttachment()
                        {
                            CreationDate = DateTime.Now,
                            Description = "Příloha",
                            FileName = file.Name,
                            Data = System.IO.File.ReadAllBytes(pathNameFilesToAttach[i])
                        });
                    }
                    // Saving happens once, after all files are attached; the message then reports
                    // the number of paths passed in.
                    processor.SaveDocument(pathNameNewPdf);
                    vysledekStatus.Popis = "Všechny přílohy z parametru pathNameFilesToAttach " +
                        "(počet příloh " + pathNameFilesToAttach.Count().ToString() + ") byly " +
                        "vloženy do pdf souboru " + pathNameNewPdf + ".";
                    vysledekStatus.Status = EnStatus.OK;
                }
            }
            return vysledekStatus;
        }

        /// <summary>
        /// Zapouzdřuje Load na PdfDocumentProcessor
        /// načte daný pdf soubor, vloží do něj přílohy 
        /// a uloží jako nový dokument. Přílohy se s VB6 prechází přes vlastnost
        /// PathNameFilesToAttachVB6_Field
        /// .
        /// </summary>
        /// <param name="pathNamePdf">
        /// celý název souboru se zadanou cestou 
        /// z něj budou načteny přílohy
        /// </param>
        /// <param name="pathNameNewPdf">
        /// celý název souboru se zadanou cestou 
        /// kam bude dokument uložen, může to být soubor ve kterém jsou načítány
        /// </param>
        /// <returns>struct vysledekStatus 
        /// s popisem vysledku a statusem OK; Warning; Error 
        /// </returns>
        public VysledekStatus AttachFilesVersion2
            (string pathNamePdf, string pathNameNewPdf)
        {
            // Lets callers that cannot pass a string array queue paths through
            // PathNameFilesToAttachVB6_FieldAdd first; this method hands a copy of that list to
            // AttachFiles. The list is not cleared here, so a later call attaches every path
            // queued so far again.
            VysledekStatus vysledekStatus = new VysledekStatus();
            vysledekStatus.Status = EnStatus.Error;

            // An empty queue returns Error with a message and touches no file.
            if (_pathNameFilesToAttachVB6 == null || _pathNameFilesToAttachVB6.Count == 0)
            {
                vysledekStatus.Popis = "Do komponenty Syvafen_Fenix_Pdf.Pdf nebyla předána žádná příloha pro vložení " +
                    "do souboru PDF. Funkce bude ukončena.";
            }
            else
            {
                vysledekStatus = this.AttachFiles(pathNamePdf, pathNameNewPdf, _pathNameFilesToAttachVB6.ToArray());
            }

            return vysledekStatus;
        }

        /// <summary>
        /// Appends one path per call; null and empty strings are ignored, so they never reach the
        /// existence checks in AttachFiles.
        /// </summary>
        public void PathNameFilesToAttachVB6_FieldAdd(string pathNameFilesToAttach)
        {
            if (pathNameFilesToAttach != null && pathNameFilesToAttach.Length > 0)
            {
                this._pathNameFilesToAttachVB6.Add(pathNameFilesToAttach);
            }
        }
        /// <summary>
        /// Shared by the add, count and AttachFilesVersion2 methods; it lives as long as the
        /// instance and nothing in this class removes entries.
        /// </summary>
        List<string> _pathNameFilesToAttachVB6 = new List<string>();

        /// <summary>
        /// Reports how many paths are queued, or 0 when the list is null.
        /// </summary>
        public Int32 GetPathNameFilesToAttachVB6_Length()
        {
            if(this._pathNameFilesToAttachVB6 == null)
            {
                return 0;
            }
            return this._pathNameFilesToAttachVB6.Count;
        }

        public VysledekStatus ExportToPdf(string pathNameWordDocument, string pathNamePdf)
        {
            // Every path through this method returns Error; the existence check on the Word
            // document only chooses which message is returned.
            VysledekStatus vysledekStatus = new VysledekStatus();
            vysledekStatus.Status = EnStatus.Error;
            vysledekStatus.Popis = "Funkce není implementována.";
            if (!System.IO.File.Exists(pathNameWordDocument))
            {
                vysledekStatus.Popis = "Soubor dokumentu Word " + pathNameWordDocument + "nebyl nalezen.";
                return vysledekStatus;
            }

            return vysledekStatus;
        }

        /// <summary>
        /// Převede soubor pdf do formátu kompatibility PDF/A
        /// </summary>
        /// <param name="pathNamePdfOld">
        /// celý název souboru se zadanou cestou s formátem pdf k převodu
        /// </param>
        /// <param name="pathNamePdfA">
        /// celý název souboru se zadanou cestou pro uložení převaděného dokumentu do formátu PDF/A
        /// </param>
        /// <param name="compatibility">
        /// stav kompatibility: 
        ///0 - dokument nemusí odpovídat standardu PDF/A
        ///1 - dokumen n odpovídá standardu PDF/A-1b
        ///2 - dokumen n odpovídá standardu PDF/A-2b
        ///3 - dokumen n odpovídá standardu PDF/A-3b
        /// </param>
        /// <returns>struct - vysledekStatus s popisem a statusem OK; Warning; Error  </returns>
        public VysledekStatus ConvertPdfToPdfA(string pathNamePdfOld, string pathNamePdfA, Compatibility compatibility)
        {
            // Checks run in order: null or empty source path, a compatibility other than the three
            // PDF/A levels (so Compatibility.Pdf, value 0, is refused), then existence of the
            // source; each failure returns Error.
            VysledekStatus vysledekStatus = new VysledekStatus();
            vysledekStatus.Status = EnStatus.Error;
            vysledekStatus.Popis = "Na implementování funkce se pracuje.";

            if (pathNamePdfOld == null || pathNamePdfOld == string.Empty)
            {
                vysledekStatus.Popis = "Parametr pathNamePdfOld není vyplněn.";
                return vysledekStatus;
            }
            switch (compatibility)
            {
                case Compatibility.PdfA1b:
                case Compatibility.PdfA2b:
                case Compatibility.PdfA3b:
                    break;
                default:
                    vysledekStatus.Popis = "Není nastaven parametr compatibility pro kompatibilitu " +
                        "formátu PDF/A.";
                    return vysledekStatus;
            }


            if (!System.IO.File.Exists(pathNamePdfOld))
            {
                vysledekStatus.Popis = "Soubor dokumentu " + pathNamePdfOld + "nebyl nalezen.";
                return vysledekStatus;
            }

            
            // The source is read into memory up front, and this variable later receives the
            // converted document so one write at the end produces the output.
            byte[] bytes = System.IO.File.ReadAllBytes(pathNamePdfOld);


            // Create a new document, 
            // with the specified compatibility standard:
            using (DevExpress.Pdf.PdfDocumentProcessor doc = new DevExpress.Pdf.PdfDocumentProcessor())
            {
                // Create a new document, with the specified compatibility standard:
                using (MemoryStream outputStream = new MemoryStream())
                {
                    using (MemoryStream outputStreamNew= new MemoryStream())
                    {
                        PdfCreationOptions options = new PdfCreationOptions();
                        // The enum is cast by numeric value, so PdfA2b is passed on as 2.
                        options.Compatibility = (DevExpress.Pdf.PdfCompatibility) compatibility;
                        // The target is created empty on outputStream with the chosen
                        // compatibility before any page exists; pages are then appended one by
                        // one.
                        doc.CreateEmptyDocument(outputStream, options);

                        using (MemoryStream oldStream = new MemoryStream(bytes))
                        {
                            using (PdfDocumentProcessor processor = new PdfDocumentProcessor())
                            {
                                // Each source page gets a target page of the same MediaBox, and
                                // its content is drawn and placed in that page's foreground, so
                                // the new document receives only what this loop draws.
                                processor.LoadDocument(oldStream);
                                // Add a new page to the converter document,
                                // with the same MediaBox as the original page:
                                foreach (PdfPage page in processor.Document.Pages)
                                {
                                    PdfPage newPage = doc.AddNewPage(page.MediaBox);

                                    // Draw the content of the original page onto the new page,
                                    // using the PdfGraphics and PdfPage.AddToPageForeground methods:
                                    using (PdfGraphics graphics = doc.CreateGraphics())
                                    {
                                        // Saving and restoring the graphics state brackets the
                                        // source page's drawing before the batch is added to the
                                        // new page.
                                        graphics.SaveGraphicsState();
                                        graphics.DrawPageContent(page);
                                        graphics.RestoreGraphicsState();
                                        graphics.AddToPageForeground(newPage);
                                    }
                                }
                            }
                        }
                        // The finished document is saved into a second stream, and its bytes
                        // replace the source bytes held in memory.
                        doc.SaveDocument(outputStreamNew);
                        bytes = outputStreamNew.ToArray(); 
                    }
                }
            }

            // Any existing output file is deleted and rewritten; pathNamePdfA may equal the source
            // path because the source was already read into memory.
            if (System.IO.File.Exists(pathNamePdfA))
            {
                System.IO.File.Delete(pathNamePdfA);
            }
            System.IO.File.WriteAllBytes(pathNamePdfA, bytes);
            vysledekStatus.Status = EnStatus.OK;
            vysledekStatus.Popis = "Soubor dokumentu " + pathNamePdfOld + 
                    " byl nalezen a převeden do formátu kompatibility " + compatibility.ToString() +
                    ". Nový soubor byl uložen  zde " +  pathNamePdfA + ".";

            return vysledekStatus;
        }

        /// <summary>
        /// Shared gate for GetFileAttachments and AttachFiles: returns OK for PDF 1.4, newer or
        /// unlisted versions, and Error with a message for a null document or versions 1.0 through
        /// 1.3.
        /// </summary>
        private VysledekStatus _TestVerzePdf(DevExpress.Pdf.PdfDocument document)
        {
            VysledekStatus vysledekStatus = new VysledekStatus();
            vysledekStatus.Status = EnStatus.Error;
            if(document == null) {
                vysledekStatus.Popis = "Soubor není dokument ve formátu pdf.";
            }
            else
            {
                switch(document.Version)
                {
                    case PdfFileVersion.Pdf_1_0:
                    case PdfFileVersion.Pdf_1_1:
                    case PdfFileVersion.Pdf_1_2:
                    case PdfFileVersion.Pdf_1_3:
                        vysledekStatus.Popis = "Soubor je příliš nízkého formátu pdf "
                            + document.Version.ToString() + ". Minimání verze pro pláci " +
                            "s přílohami v dokumentu pdf je verze Pdf_1_4";
                        break;
                    default:
                        vysledekStatus.Status = EnStatus.OK;
                        break;
                }
            }
            return vysledekStatus;
        }

        /// <summary>
        /// Returns Unknown when the file does not exist or its version has no case below; otherwise
        /// maps each library version to the EnPdfVersion member of the same name.
        /// </summary>
        public EnPdfVersion GetPdfVersion(string pathNamePdf)
        {
            EnPdfVersion verzePdfEnum = EnPdfVersion.Unknown;
            
            if (!System.IO.File.Exists(pathNamePdf))
            {
                return verzePdfEnum;
            }

            using (PdfDocumentProcessor processor = new PdfDocumentProcessor())
            {
                processor.LoadDocument(pathNamePdf);
                switch (processor.Document.Version)
                {
                    case PdfFileVersion.Pdf_1_0:
                        verzePdfEnum = EnPdfVersion.Pdf_1_0;
                        break;
                    case PdfFileVersion.Pdf_1_1:
                        verzePdfEnum = EnPdfVersion.Pdf_1_1;
                        break;
                    case PdfFileVersion.Pdf_1_2:
                        verzePdfEnum = EnPdfVersion.Pdf_1_2;
                        break;
                    case PdfFileVersion.Pdf_1_3:
                        verzePdfEnum = EnPdfVersion.Pdf_1_3;
                        break;
                    case PdfFileVersion.Pdf_1_4:
                        verzePdfEnum = EnPdfVersion.Pdf_1_4;
                        break;
                    case PdfFileVersion.Pdf_1_5:
                        verzePdfEnum = EnPdfVersion.Pdf_1_5;
                        break;
                    case PdfFileVersion.Pdf_1_6:
                        verzePdfEnum = EnPdfVersion.Pdf_1_6;
                        break;
                    case PdfFileVersion.Pdf_1_7:
                        verzePdfEnum = EnPdfVersion.Pdf_1_7;
                        break;
                    case PdfFileVersion.Pdf_2_0:
                        verzePdfEnum = EnPdfVersion.Pdf_2_0;
                        break;
                    default:
                        break;
                }
            }
            
            return verzePdfEnum;
        }
    }


}
