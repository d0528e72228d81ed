/*
 * Tenant custom data holding a single ErpLicense string.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class TenantCustomDataModel
    {
        public string ErpLicense { get; set; }
    }
}
