/*
 * List row for integration history. Type, direction, source and result each appear as a code plus
 * a display name, with no order field, unlike the data buffer summary.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Models;
using System;

namespace SYTANIA.IntegratorESSL.Contracts.IntegrationHistory
{
    public class IntegrationHistoryModelSummary : DomainEntityOrganizationModel<string>
    {
        /// <summary>
        /// Init-only, as in IntegrationHistoryModel, so these two values are fixed at construction.
        /// </summary>
        public string EventName { get; init; }
        public string TraceId { get; init; }
        public DateTime StartedOn { get; set; }
        public DateTime FinishedOn { get; set; }
        public TimeSpan Duration { get; set; }
        public DateTime CreatedOn { get; set; }
        public DateTime ReceivedOn { get; set; }
        public DateTime PublishedOn { get; set; }
        public string TypeCode { get; set; }
        public string TypeName { get; set; }
        public string DirectionCode { get; set; }
        public string DirectionName { get; set; }
        public int EntityCount { get; set; }
        public string SourceCode { get; set; }
        public string SourceName { get; set; }
        public string ResultCode { get; set; }
        public string ResultName { get; set; }
    }
}
