/*
 * Plain data holder for a stored content item: its identifiers, MIME type, byte length,
 * modification time and hash.
 */
using System;

namespace ALTEVO.ContentManager.Contracts
{
    public class ContentMetadataModel
    {
        public string Id { get; set; }
        public string ObjectId { get; set; }
        public string MimeType { get; set; }
        public long Length { get; set; }
        public DateTime ModifiedOn { get; set; }
        public string HashCode { get; set; }
    }
}
