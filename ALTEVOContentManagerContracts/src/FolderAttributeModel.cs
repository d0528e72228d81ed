/*
 * A stored folder attribute, which adds its own Id and the owning FolderId, both Required.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.ContentManager.Contracts
{
    public class FolderAttributeModel : FileSystemAttributeModelBase
    {
        [Required]
        public string Id { get; set; }
        [Required]
        public string FolderId { get; set; }
    }
}
