/*
 * Base entity that records who created it and when, taking the creator from the given principal's
 * claims and stamping the creation time in UTC; the parameterless constructor leaves both unset.
 */
namespace SYTANIA.NEO.CL.Morpheus.Core.Entities;

using System.Security.Claims;

using ALTEVO.Core.Domain;

public class DomainEntity<TKey> : Entity<TKey>, IDomainEntity<TKey>
{
    public DomainEntity()
    {
    }

    public DomainEntity(TKey id, ClaimsPrincipal user) : base(id)
    {
        this.CreatedBy = GetCreatedByValueFromPrincipal(user);
        this.CreatedOn = DateTime.UtcNow;
    }

    public string CreatedBy { get; protected set; }

    public DateTime CreatedOn { get; protected set; }

    /// <summary>
    /// Falls back in order: Identity.Name, then the standard name claim, then the client_id claim,
    /// and returns null when none of them has a value.
    /// </summary>
    protected virtual string? GetCreatedByValueFromPrincipal(ClaimsPrincipal user)
    {
        if (!String.IsNullOrEmpty(user.Identity!.Name))
        {
            return user.Identity.Name;
        }

        var name = user.FindFirst("http://schemas.xmlsoap.org/ws/2005/05/identity/claims/name");
        if (name != null)
            return name.Value;

        var clientId = user.FindFirst("client_id")?.Value;

        return clientId is null ? null : clientId;
    }
}
