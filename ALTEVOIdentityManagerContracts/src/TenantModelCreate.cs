/*
 * Input for creating a tenant. The organization and user are required, while Id, Name,
 * identifiers, return URL, custom data and the two boolean switches are optional, with the
 * switches defaulting to false.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts
{
    public class TenantModelCreate
    {
        [Required]
        public TenantOrganizationModel TenantOrganization { get; set; }
        public string Id { get; set; }
        public string Name { get; set; }

        [Required]
        public TenantUserModel TenantUser { get; set; }
        public string [] Identifiers { get; set; }
        public string ReturnUrl { get; set; }
        public bool ReleaseTenant { get; set; }
        public bool AcceptConflictTenantOwnerOrganization { get; set; }
        public TenantCustomDataModel CustomData { get; set; }

    }
}
