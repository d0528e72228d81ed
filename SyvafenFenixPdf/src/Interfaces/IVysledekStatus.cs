/*
 * COM interface for the result object: description, status, attachments and a method returning a
 * status's name.
 */
using Syvafen.Fenix.Pdf.Classes;
using Syvafen.Fenix.Pdf.Enums;
using System.Runtime.InteropServices;

namespace Syvafen.Fenix.Pdf.Interfaces
{
    [ComVisible(true)]
    public interface IVysledekStatus
    {
        string Popis
        { get; set; }
        EnStatus Status
        { get; set; }
        FileAttachment[] FileAttachments
        { get; set; }
        string GetStatusString(EnStatus status);
    }
}
