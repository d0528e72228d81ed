/*
 * Adds organization and organization-unit ids to the modification-tracking entity base; both ids
 * default to null, while the base constructor still requires a user.
 */
using System.Security.Claims;

namespace SYTANIA.NEO.CL.Morpheus.Core.Entities;

public class ObservableEntityOrganization<TKey> : ObservableEntity<TKey>, IObservableEntityOrganization<TKey>
{
    #region Constructors

    public ObservableEntityOrganization() { }

    public ObservableEntityOrganization(TKey id, ClaimsPrincipal user, string organizationId = null, string organizationUnitId = null) : base(id, user)
    {
        OrganizationId = organizationId;
        OrganizationUnitId = organizationUnitId;
    }

    #endregion

    public string OrganizationId { get; protected set; }

    public string OrganizationUnitId { get; protected set; }
}
