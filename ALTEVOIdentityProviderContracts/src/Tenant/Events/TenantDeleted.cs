/*
 * An event naming the deleted tenant, whose id is set through the constructor.
 */
namespace ALTEVO.IdentityProvider.Contracts.Tenant.Events;

public class TenantDeleted
{
    public TenantDeleted(string id)
    {
        Id = id;
    }

    public string Id { get; set; }
}
