/*
 * Defines the COM-visible operations of Pdf: reading, extracting and embedding attachments,
 * converting to PDF/A and reading a file's version, most returning VysledekStatus.
 */
using Syvafen.Fenix.Pdf.Classes;
using Syvafen.Fenix.Pdf.Enums;
using System;
using System.Runtime.InteropServices;

namespace Syvafen.Fenix.Pdf.Interfaces
{
    [ComVisible(true)]
    public interface IPdf
    {
        VysledekStatus GetFileAttachments(string pathNamePdf);

        VysledekStatus PutFileAttachmentsToFileDirection
            (string pathNamePdf, string pathFileAttachment);
        
        VysledekStatus AttachFiles(string pathNamePdf, string pathNameNewPdf, string[] pathNameFilesToAttach);
        
        VysledekStatus AttachFilesVersion2(string pathNamePdf, string pathNameNewPdf);

        VysledekStatus ExportToPdf(string pathNameWordDocument, string pathNamePdf);
        
        /// <summary>
        /// Queues one attachment path for AttachFilesVersion2, which takes no array; call it for
        /// each file before that method.
        /// </summary>
        void PathNameFilesToAttachVB6_FieldAdd(string pathNameFilesToAttach);

        Int32 GetPathNameFilesToAttachVB6_Length();

        VysledekStatus ConvertPdfToPdfA(string pathNamePdfOld, string pathNamePdfA, Compatibility compatibility);

        EnPdfVersion GetPdfVersion(string pathNamePdf);
    }
}
