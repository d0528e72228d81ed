/*
 * Holds tenant search criteria on top of the paging settings inherited from PagingFilter.
 */
using ALTEVO.Core.Paging.Contracts.Filters;

namespace ALTEVO.IdentityProvider.Contracts.Filters;

public class TenantFilter : PagingFilter
{
    public string Id { get; set; }

    public string Name { get; set; }

    public string Fulltext { get; set; }

    public string OrganizationName { get; set; }

    public string OrganizationCode { get; set; }

    /// <summary>
    /// This is a plain bool, so it reads false unless a caller sets it.
    /// </summary>
    public bool IsTenantOwner { get; set; }
}
