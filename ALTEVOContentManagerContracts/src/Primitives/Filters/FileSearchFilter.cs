/*
 * Optional string criteria for a file search: base folder, path with an exact-match flag,
 * extensions, full-text phrase and tags; no parsing happens here.
 */
namespace ALTEVO.ContentManager.Contracts.Primitives.Filters
{
    public class FileSearchFilter
    {

        public string BaseFolderId { get; set; }

        public string FilePath { get; set; } 
        public bool ExactPathMatch { get; set; }

        public string FileExtensions { get; set; }

        public string Path { get; set; }

        public string FullTextSearchPhrase { get; set; }

        public string Tags { get; set; }
    }
}
