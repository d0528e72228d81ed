/*
 * Query filter for integration history. The created, started, finished, received and published
 * times each have a pair of nullable From and To bounds. Type, result, direction and source each
 * come as a single string.
 */
using System;

namespace SYTANIA.IntegratorESSL.Contracts.Filters
{
    public class IntegrationHistoryFilter
    {
        public DateTime? CreatedOnFrom { get; set; }
        public DateTime? CreatedOnTo { get; set; }
        public string CreatedBy { get; set; }
        public string Types { get; set; }
        public string Results { get; set; }
        public string Directions { get; set; }
        public string Sources { get; set; }
        public DateTime? StartedOnFrom { get; set; }
        public DateTime? StartedOnTo { get; set; }
        public DateTime? FinishedOnFrom { get; set; }
        public DateTime? FinishedOnTo { get; set; }
        public DateTime? ReceivedOnFrom { get; set; }
        public DateTime? ReceivedOnTo { get; set; }
        public DateTime? PublishedOnFrom { get; set; }
        public DateTime? PublishedOnTo { get; set; }
        /// <summary>
        /// EventName and TraceId are init-only, so they can be set only while the filter is being
        /// constructed.
        /// </summary>
        public string EventName { get; init; }
        public string TraceId { get; init; }
    }
}
