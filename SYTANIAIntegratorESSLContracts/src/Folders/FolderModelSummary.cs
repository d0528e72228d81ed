/*
 * A folder as listed from a source application, identified by the application's id and the
 * folder's id in that source. It also carries the folder's name, symbol, number, barcode and
 * creation time.
 */
using System;

namespace SYTANIA.IntegratorESSL.Contracts.Folders
{
    public class FolderModelSummary
    {
        public string ApplicationSourceId { get; set; }
        public string SourceFolderId { get; set; }
        public string Name { get; set; }
        public string FolderSymbol { get; set; }
        public string FolderNumber { get; set; }
        public string BarCode { get; set; }
        public DateTime CreatedOn { get; set; }
    }
}
