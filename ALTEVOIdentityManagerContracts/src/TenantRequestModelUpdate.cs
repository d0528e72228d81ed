/*
 * Input for updating a tenant request. It uses the read entry types, so each address, account,
 * bank account and identifier carries its Id.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts
{
    public class TenantRequestModelUpdate
    {
        /// <summary>
        /// Fills the organization and lists as the read model does and leaves CustomData null, so
        /// an update built with new has empty lists rather than null.
        /// </summary>
        public TenantRequestModelUpdate()
        {
            Organization = new TenantRequestOrganizationModel();
            Addresses = new List<TenantRequestModelAddress>();
            Accounts = new List<TenantRequestModelAccount>();
            BankAccounts = new List<TenantRequestModelBankAccount>();
            Identifiers = new List<TenantRequestModelIdentifier>();
        }

        public string TenantName { get; set; }
        [Required]
        public TenantRequestOrganizationModel Organization { get; set; }
        public IList<TenantRequestModelAddress> Addresses { get; set; }
        public IList<TenantRequestModelAccount> Accounts { get; set; }
        public IList<TenantRequestModelBankAccount> BankAccounts { get; set; }
        public IList<TenantRequestModelIdentifier> Identifiers { get; set; }

        public string ReturnUrl { get; set; }

        public string OriginUrl { get; set; }

        public TenantCustomDataModel CustomData { get; set; }

       
    }
}
