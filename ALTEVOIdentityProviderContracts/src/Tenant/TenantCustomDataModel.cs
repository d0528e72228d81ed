/*
 * Holds extra tenant data; for now that is only the ERP license.
 */
namespace ALTEVO.IdentityProvider.Contracts.Tenant;

public class TenantCustomDataModel
{
    public string ErpLicense { get; set; }
}
