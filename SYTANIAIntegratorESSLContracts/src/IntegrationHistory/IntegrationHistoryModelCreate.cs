/*
 * Older input shape for recording an integration run. It is marked Obsolete, so any use of it is
 * flagged with a warning.
 */
using System;
using System.Collections.Generic;

namespace SYTANIA.IntegratorESSL.Contracts.IntegrationHistory
{
    [Obsolete]
    public class IntegrationHistoryModelCreate
    {
        public string UniqueId { get; set; }
        public DateTime StartedOn { get; set; }
        public DateTime FinishedOn { get; set; }
        /// <summary>
        /// An int with no unit stated, unlike the TimeSpan used by the current history models.
        /// </summary>
        public int Duration { get; set; }
        public DateTime CreatedOn { get; set; }
        public DateTime ReceivedOn { get; set; }
        public DateTime PublishedOn { get; set; }
        public int IntegrationTypeCode { get; set; }
        public string TypeCode { get; set; }
        /// <summary>
        /// Entity types arrive as a list of strings, a field that the current history models do not
        /// have.
        /// </summary>
        public List<string> EntityTypes { get; set; }
        public int EntityCount { get; set; }
        public string SourceCode { get; set; }
        public string ResultCode { get; set; }
        public string Message { get; set; }
    }
}
