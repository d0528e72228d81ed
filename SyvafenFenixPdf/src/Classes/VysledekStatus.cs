/*
 * Carries a method's outcome across COM: a status, a Czech description and, for attachment reads,
 * the extracted attachments.
 */
using Microsoft.VisualBasic;
using Syvafen.Fenix.Pdf.Enums;
using Syvafen.Fenix.Pdf.Interfaces;
using System.Runtime.InteropServices;


namespace Syvafen.Fenix.Pdf.Classes
{
    [ComClass("2A178FC7-10EB-4C50-AB11-AB293481B866", 
        "32728F5F-953E-4AD1-B582-D143955D60D9", "27BFA2C8-E8C4-4774-9E4B-F7CE053871A6")]
    [ComVisible(true)]
    [ComDefaultInterface(typeof(IVysledekStatus))]
    public class VysledekStatus :  IVysledekStatus
    {
        public string Popis
        { get; set; }

        public EnStatus Status
        { get; set; }

        public FileAttachment[] FileAttachments
        { get; set; }

        /// <summary>
        /// Popis starts empty rather than null so callers can append with +=; FileAttachments stays
        /// null until set.
        /// </summary>
        public VysledekStatus()
        {
            Popis = string.Empty;
        }

        public string GetStatusString(EnStatus status)
        {
            return status.ToString();
        }
    }
}
