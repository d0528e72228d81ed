/*
 * Holds optional criteria for listing integration process queue entries; the list handler applies
 * each value only when it is set.
 */
using System;

namespace SYTANIA.NEO.CL.Morpheus.Integration.Models
{
    public class IntegrationProcessQueueFilter
    {
        public bool? IsFinishedOn { get; set; }
        public string? States { get; set; }
        public long? TotalTimeLongFrom { get; set; }
        public string? Type { get; set; }
        public string? ContractorInfoSource { get; set; }
        public string? IntegrationExecutionResultStatus { get; set; }
    }
}
