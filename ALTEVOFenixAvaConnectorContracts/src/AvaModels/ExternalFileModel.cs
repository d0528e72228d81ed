/*
 * Describes one file from two sides. IntegratorFileModel carries the source system's ids, name,
 * MIME type and raw bytes. DMSFileModel carries the stored record's metadata, optional content and
 * a relation back to source ids. ExternalFileModel pairs the two.
 */
namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class ExternalFileModel
    {
        public IntegratorFileModel IntegratorFileModel { get; set; }
        public DMSFileModel DMSFileModel { get; set; }
    }

    public class IntegratorFileModel
    {
        public string SourceFileId { get; set; }
        public string SourceApplicationId { get; set; }
        public string FileName { get; set; }
        /// <summary>
        /// The whole file body is held in memory as one byte array.
        /// </summary>
        public byte[] FileEncodedContent { get; set; }
        public string FileMimeType { get; set; }
    }
    public class DMSFileModel
    {
        public DataAccessLevel DataAccessLevel { get; set; }
        public string Name { get; set; }
        public string Extension { get; set; }
        public string DocumentId { get; set; }
        public string ContentFileId { get; set; }
        public string MimeType { get; set; }
        public long Size { get; set; }
        /// <summary>
        /// VersionNumber and GroupFileId have protected setters, so only this class or a derived
        /// one can assign them.
        /// </summary>
        public int VersionNumber { get; protected set; }
        public bool IsCurrentVersion { get; set; }
        public string GroupFileId { get; protected set; }
        public Guid? DataRecordId { get; set; }
        public virtual FileContent Content { get; set; }
        public FileEsslRelationFileModel FileEsslRelation { get; set; }
        public string FileApplicationSourceId { get; set; }
        public string FileSourceId { get; set; }
    }
    public class FileContent
    {
        public long? ContentLength { get; set; }
        public string ContentType { get; set; }
        public string FileName { get; set; }
        public byte[] FileEncodedContent { get; set; }
        public string ETag { get; set; }
    }
    public class FileEsslRelationFileModel
    {
        public string FileApplicationSourceId { get; set; }
        public string FileSourceId { get; set; }
    }

    /// <summary>
    /// A type with the same name and members exists in the FenixModels namespace. The two are
    /// distinct types, so moving a value between them needs a cast or mapping.
    /// </summary>
    public enum DataAccessLevel
    {
        Auto,
        Private,
        Public
    }
}
