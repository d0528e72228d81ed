/*
 * Summary file model: the shared file fields plus content metadata, the same shape as FileModel.
 */
namespace ALTEVO.ContentManager.Contracts
{
    public class FileModelSummary : FileModelBase
    {
        public ContentMetadataModel Metadata { get; set; }
    }
}
