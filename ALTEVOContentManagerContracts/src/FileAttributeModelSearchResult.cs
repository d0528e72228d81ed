/*
 * A file attribute search hit: the attribute Id plus the Required FileId and FileName, with
 * FolderId as the only field left optional.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.ContentManager.Contracts
{
    public class FileAttributeModelSearchResult : FileSystemAttributeModelBase
    {
        [Required]
        public string Id { get; set; }
        [Required]
        public string FileId { get; set; }
        [Required]
        public string FileName { get; set; }
        public string FolderId { get; set; }
    }
}
