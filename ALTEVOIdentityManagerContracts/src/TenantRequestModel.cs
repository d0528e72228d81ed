/*
 * Full read model of a tenant request. It holds the tenant identity and the requesting
 * organization with its addresses, accounts, bank accounts and identifiers. It also holds status
 * and monitoring data, the parent tenant, URLs, the last successful execution unit and custom
 * data.
 */
using ALTEVO.Core.Domain.Contracts;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;


namespace ALTEVO.IdentityManager.Contracts
{
    public class TenantRequestModel : BaseEntityModel<string>
    {
        /// <summary>
        /// Fills the organization and all four lists, so a new instance has empty collections
        /// instead of null; MonitoringStatus and CustomData stay null.
        /// </summary>
        public TenantRequestModel()
        {
            Organization = new TenantRequestOrganizationModel();
            Addresses = new List<TenantRequestModelAddress>();
            Accounts = new List<TenantRequestModelAccount>();
            BankAccounts = new List<TenantRequestModelBankAccount>();
            Identifiers = new List<TenantRequestModelIdentifier>();
        }

        public string TenantId { get; set; }
        public string TenantName { get; set; }
        /// <summary>
        /// Already filled by the constructor, so validation fails only if a caller sets it back to
        /// null.
        /// </summary>
        [Required]
        public TenantRequestOrganizationModel Organization { get; set; }
        public IList<TenantRequestModelAddress> Addresses { get; set; }
        public IList<TenantRequestModelAccount> Accounts { get; set; }
        public IList<TenantRequestModelBankAccount> BankAccounts { get; set; }
        public IList<TenantRequestModelIdentifier> Identifiers { get; set; }

        public TenantRequestStatus Status { get; set; }
        public TenantMonitoringStatusModel MonitoringStatus { get; set; }
        public string ParentTenantId { get; set; }

        public string ReturnUrl { get; set; }

        public string OriginUrl { get; set; }

        public string LastestSucessExecutionUnit { get; set; }

        public TenantCustomDataModel CustomData { get; set; } 
    }
}
