/*
 * Input for creating a tenant request. It uses the Add entry types, which add nothing to the
 * update shapes, unlike the read forms that add an Id.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts
{
    public class TenantRequestModelCreate
    {
        /// <summary>
        /// Unlike the read and update models, this constructor also creates CustomData. Every new
        /// instance therefore starts with empty lists, an empty organization and empty custom data.
        /// </summary>
        public TenantRequestModelCreate()
        {
            Organization = new TenantRequestOrganizationModel();
            Addresses = new List<TenantRequestModelAddressAdd>();
            Accounts = new List<TenantRequestModelAccountAdd>();
            BankAccounts = new List<TenantRequestModelBankAccountAdd>();
            Identifiers = new List<TenantRequestModelIdentifierAdd>();
            CustomData = new TenantCustomDataModel();
        }

        public string TenantName { get; set; }

        [Required]
        public TenantRequestOrganizationModel Organization { get; set; }
        public IList<TenantRequestModelAddressAdd> Addresses { get; set; }
        public IList<TenantRequestModelAccountAdd> Accounts { get; set; }
        public IList<TenantRequestModelBankAccountAdd> BankAccounts { get; set; }
        public IList<TenantRequestModelIdentifierAdd> Identifiers { get; set; }

        public string ReturnUrl { get; set; }

        public string OriginUrl { get; set; }

        public  TenantCustomDataModel CustomData { get; set; }
    }
}
