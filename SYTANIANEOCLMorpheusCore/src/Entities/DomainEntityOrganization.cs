/*
 * Adds optional organization and organization-unit identifiers to the creator-stamped entity; both
 * stay null unless passed to the constructor.
 */
namespace SYTANIA.NEO.CL.Morpheus.Core.Entities;

using System.Security.Claims;

public class DomainEntityOrganization<TKey> : DomainEntity<TKey>, IDomainEntityOrganization<TKey>
{
    public DomainEntityOrganization()
    {
    }

    /// <summary>
    /// Both identifiers default to null, so a caller can create an entity that belongs to no
    /// organization.
    /// </summary>
    public DomainEntityOrganization(TKey id, ClaimsPrincipal user, string? organizationId = null, string? organizationUnitId = null) : base(id, user)
    {
        this.OrganizationId = organizationId;
        this.OrganizationUnitId = organizationUnitId;
    }

    public string? OrganizationId { get; protected set; }
    public string? OrganizationUnitId { get; protected set; }
}
