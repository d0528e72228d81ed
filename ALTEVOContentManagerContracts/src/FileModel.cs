/*
 * Full file model: the shared file fields plus the file's content metadata.
 */
namespace ALTEVO.ContentManager.Contracts
{
    public class FileModel : FileModelBase
    {
        public ContentMetadataModel Metadata { get; set; }
    }
}
