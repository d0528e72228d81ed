/*
 * A folder attribute search hit with its Id, owning FolderId and FolderName, all Required
 * alongside the inherited Code.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.ContentManager.Contracts
{
    public class FolderAttributeModelSearchResult : FileSystemAttributeModelBase
    {
        [Required]
        public string Id { get; set; }
        [Required]
        public string FolderId { get; set; }
        [Required]
        public string FolderName { get; set; }
    }
}
