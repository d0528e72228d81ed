/*
 * Temporary link to one file; IsExpired compares ExpiresOn with the current UTC time again on each
 * read.
 */
using System;

namespace ALTEVO.ContentManager.Contracts
{
    public class TempLinkModelBase
    {
        public string Id { get; set; }
        public string FileId { get; set; }
        public DateTime ExpiresOn { get; set; }
        public bool IsExpired => ExpiresOn < DateTime.UtcNow;
    }
}
