/*
 * Summary of one folder from the source application. CreatedOn is a non-nullable DateTime, so an
 * unset value reads as DateTime.MinValue.
 */
using System;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class FolderModelDetail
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
