/*
 * Folder search criteria: a base folder, a path, and whether that path must match exactly.
 */
namespace ALTEVO.ContentManager.Contracts.Primitives.Filters
{
    public class FolderSearchFilter
    {

        public string BaseFolderId { get; set; }

        public string FolderPath { get; set; }

        public bool ExactPathMatch { get; set; }
    }
}
