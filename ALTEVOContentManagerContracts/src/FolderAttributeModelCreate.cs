/*
 * Request to attach an attribute to a folder; it has no Id yet, only a Required FolderId.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.ContentManager.Contracts
{
    public class FolderAttributeModelCreate : FileSystemAttributeModelBase
    {
        [Required]
        public string FolderId { get; set; }
    }
}
