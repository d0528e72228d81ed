/*
 * Read model of a tenant with its name, identifier strings, organizations, status and custom data.
 */
using ALTEVO.Core.Domain.Contracts;
using System.Collections.Generic;

namespace ALTEVO.IdentityManager.Contracts
{
    public class TenantModel : EntityModel<string>
    {
        public string Name { get; set; }
        public ICollection<string> Identifiers { get; set; }
        public ICollection<OrganizationModel> Organizations { get; set; }
        /// <summary>
        /// Defaults to Active when not set.
        /// </summary>
        public TenantStatus Status { get; set; } = TenantStatus.Active;
        public TenantCustomDataModel CustomData { get; set; } 
    }
}
