/*
 * An event naming the changed tenant, whose id is set through the constructor.
 */
namespace ALTEVO.IdentityProvider.Contracts.Tenant.Events;

public class TenantChanged
{
    public TenantChanged(string id)
    {
        Id = id;
    }

    public string Id { get; set; }
}
