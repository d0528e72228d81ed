/*
 * A stored attribute on a file, which adds its own Id and the owning FileId, both Required, to the
 * shared Code and Value.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.ContentManager.Contracts
{
    public class FileAttributeModel : FileSystemAttributeModelBase
    {
        [Required]
        public string Id { get; set; }
        [Required]
        public string FileId { get; set; }
    }
}
