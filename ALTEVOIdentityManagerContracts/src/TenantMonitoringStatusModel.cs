/*
 * Monitoring state of a tenant: the current Status string, when it changed, and the last healthy,
 * degraded and unhealthy times, each nullable.
 */
using System;

namespace ALTEVO.IdentityManager.Contracts
{
    public class TenantMonitoringStatusModel
    {
        public DateTime ChangedOn { get; set; }
        public string Status { get; set; }
        public DateTime? LastHealthyOn { get; set; }
        public DateTime? LastDegradedOn { get; set; }
        public DateTime? LastUnhealthyOn { get; set; }
    }
}
