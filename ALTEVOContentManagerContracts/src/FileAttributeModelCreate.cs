/*
 * Request to attach an attribute to a file; it has no Id yet, only a Required FileId.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.ContentManager.Contracts
{
    public class FileAttributeModelCreate : FileSystemAttributeModelBase
    {
        [Required]
        public string FileId { get; set; }
    }
}
