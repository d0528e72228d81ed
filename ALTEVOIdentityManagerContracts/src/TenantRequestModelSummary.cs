/*
 * Summary row of a tenant request. It holds the organization number, name and code, the tenant id
 * and name, and the status, plus optional solution partner fields and monitoring status.
 */
using ALTEVO.Core.Domain.Contracts;
using System.ComponentModel.DataAnnotations;


namespace ALTEVO.IdentityManager.Contracts
{
    public class TenantRequestModelSummary : BaseEntityModel<string>
    {
        [Required]
        public string OrganizationNumber { get; set; }

        [Required]
        public string OrganizationName { get; set; }

        [Required]
        public string OrganizationCode { get; set; }

        [Required]
        public string TenantId { get; set; }

        [Required]
        public string TenantName { get; set; }

        public string SolutionPartnerId { get; set; }

        public string SolutionPartnerName { get; set; }

        /// <summary>
        /// Being an enum, it always has a value and passes Required; an omitted status is the
        /// enum's zero value.
        /// </summary>
        [Required]
        public TenantRequestStatus Status { get; set; }
        
        public TenantMonitoringStatusModel MonitoringStatus { get; set; }
    }
}
