/*
 * Resolves an identity-manager role by its code, then reads either its members or what it is a
 * member of, over HTTP. Each member query is two GETs in sequence. Roles/{code}/byCode returns the
 * role, and that role's Id then builds the Roles/{id}/Members or Roles/{id}/MemberOf path, so the
 * second call waits for the first. Requests pass through AddAuthenticationAndHeaders from the
 * secured base client, carry the caller's cancellation token and are deserialized with As<T>.
 * RetrieveRole does only the code lookup and adds an access level.
 */
using System.Linq.Expressions;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityManager.Connector.Options;
using ALTEVO.IdentityManager.Contracts;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;

namespace ALTEVO.IdentityManager.Connector;

public partial class IdentityManagerClient(
    IOptions<IdentityManagerClientOptions> options,
    ILogger<IdentityManagerClient> logger)
    : SecuredApiClientBase<IdentityManagerClientOptions, IConnectorTokenProvider>(options, logger),
        IIdentityManagerClient,
        IIdentityManagerClientApplicationsEndpoint,
        IIdentityManagerClientAuthorizationEndpoint,
        IIdentityManagerClientRightsObjectGroupsEndpoint,
        IIdentityManagerClientLicensesEndpoint,
        IIdentityManagerClientAccountEndpoint,
        IIdentityManagerClientProcessEndpoint,
        IIdentityManagerClientRightsObjectGroupOptionsEndpoint,
        IIdentityManagerClientRolesEndpoint,
        IIdentityManagerClientTenantRequestsEndpoint
{
    /// <summary>
    /// Returns what the role is a member of, given its code. The code is first exchanged for the
    /// role's Id, because the MemberOf path is built from the Id rather than the code.
    /// </summary>
    public async Task<CollectionResult<RoleMemberModel>> RetrieveRoleMemberOf(string roleCode, PagingFilter? pagingFilter, CancellationToken ct)
    {
        // Checked before any network work, so an already-cancelled call sends no request.
        ct.ThrowIfCancellationRequested();

        // EscapeDataString keeps the code as one path segment: a code such as sales/eu becomes
        // sales%2Feu. A null code throws ArgumentNullException here, before any request is sent.
        var roleRelativeUrl = $"{ApiVersionPrefix}/Roles/{Uri.EscapeDataString(roleCode)}/byCode";
        Logger.LogDebug($"Retrieving data from {CombineUri(roleRelativeUrl)}");
        var roleRequest = (await AddAuthenticationAndHeaders(Client.GetAsync(roleRelativeUrl), ct)).WithCancellationToken(ct);
        var role = await roleRequest.As<RoleModel>();

        // Checked again between the two requests, so a cancellation during the role lookup stops
        // before the membership query is sent.
        ct.ThrowIfCancellationRequested();

        // The Id is escaped as well, so an Id containing reserved characters still forms a single
        // segment.
        var relativeUrl = $"{ApiVersionPrefix}/Roles/{Uri.EscapeDataString(role.Id)}/MemberOf";
        Logger.LogDebug($"Retrieving data from {CombineUri(relativeUrl)}");
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(relativeUrl), ct))
            .WithOptions(false).WithCancellationToken(ct);

        // Without a paging filter, neither Offset nor Limit is sent, which leaves page size to the
        // server.
        if (pagingFilter is not null)
        {
            request = request.WithArgument("Offset", pagingFilter.Offset);
            request = request.WithArgument("Limit", pagingFilter.Limit);
        }

        var result = await request.As<CollectionResult<RoleMemberModel>>();
        return result;
    }

    /// <summary>
    /// Paged variant of member retrieval. It matches the overload below, except that it can also
    /// add Offset and Limit.
    /// </summary>
    public async Task<CollectionResult<RoleMemberModel>> RetrieveRoleMembers(string roleCode, RoleMemberFilter filter, PagingFilter? pagingFilter, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();
        
        var roleRelativeUrl = $"{ApiVersionPrefix}/Roles/{Uri.EscapeDataString(roleCode)}/byCode";
        Logger.LogDebug($"Retrieving data from {CombineUri(roleRelativeUrl)}");
        var roleRequest = (await AddAuthenticationAndHeaders(Client.GetAsync(roleRelativeUrl), ct)).WithCancellationToken(ct);
        var role = await roleRequest.As<RoleModel>();

        ct.ThrowIfCancellationRequested();
        
        var relativeUrl = $"{ApiVersionPrefix}/Roles/{Uri.EscapeDataString(role.Id)}/Members";
        Logger.LogDebug($"Retrieving data from {CombineUri(relativeUrl)}");
        // Kind, IncludeIndirectAccounts and OnlySelectedOrganizationMembers are always sent. With
        // a null filter they fall back to Effective, false and false. The Kind key is lowercased,
        // so it goes out as kind while the other keys keep their casing.
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(relativeUrl), ct))
            .WithArgument("Kind".ToLower(), filter?.Kind ?? RoleMemberFilterKind.Effective)
            .WithArgument("IncludeIndirectAccounts", filter?.IncludeIndirectAccounts ?? false)
            .WithArgument("OnlySelectedOrganizationMembers", filter?.OnlySelectedOrganizationMembers ?? false)
            .WithOptions(false).WithCancellationToken(ct);
        
        if (pagingFilter is not null)
        {
            request = request.WithArgument("Offset", pagingFilter.Offset);
            request = request.WithArgument("Limit", pagingFilter.Limit);
        }
        if (filter is not null)
        {
            // Name and Email are added only when non-empty, so an empty string means no
            // restriction rather than a match on empty values.
            if (!string.IsNullOrEmpty(filter.Name))
            {
                request = request.WithArgument("Name", filter.Name);
            }
            if (!string.IsNullOrEmpty(filter.Email))
            {
                request = request.WithArgument("Email", filter.Email);
            }
        }

        var result = await request.As<CollectionResult<RoleMemberModel>>();
        return result;
    }
    
    /// <summary>
    /// Same two-step lookup and filter handling as the paged overload, but it never sends Offset or
    /// Limit.
    /// </summary>
    public async Task<CollectionResult<RoleMemberModel>> RetrieveRoleMembers(string roleCode, RoleMemberFilter filter, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var roleRelativeUrl = $"{ApiVersionPrefix}/Roles/{Uri.EscapeDataString(roleCode)}/byCode";
        Logger.LogDebug($"Retrieving data from {CombineUri(roleRelativeUrl)}");
        var roleRequest = (await AddAuthenticationAndHeaders(Client.GetAsync(roleRelativeUrl), ct)).WithCancellationToken(ct);
        var role = await roleRequest.As<RoleModel>();

        ct.ThrowIfCancellationRequested();
        
        var relativeUrl = $"{ApiVersionPrefix}/Roles/{Uri.EscapeDataString(role.Id)}/Members";
        Logger.LogDebug($"Retrieving data from {CombineUri(relativeUrl)}");
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(relativeUrl), ct))
            .WithArgument("Kind".ToLower(), filter?.Kind ?? RoleMemberFilterKind.Effective)
            .WithArgument("IncludeIndirectAccounts", filter?.IncludeIndirectAccounts ?? false)
            .WithArgument("OnlySelectedOrganizationMembers", filter?.OnlySelectedOrganizationMembers ?? false)
            .WithOptions(false).WithCancellationToken(ct);
        
        if (filter is not null)
        {
            if (!string.IsNullOrEmpty(filter.Name))
            {
                request = request.WithArgument("Name", filter.Name);
            }
            if (!string.IsNullOrEmpty(filter.Email))
            {
                request = request.WithArgument("Email", filter.Email);
            }
        }

        var result = await request.As<CollectionResult<RoleMemberModel>>();
        return result;
    }

    /// <summary>
    /// Single lookup by code, the same endpoint the member methods call first. It adds the access
    /// level under the lowercased key accesslevel.
    /// </summary>
    public async Task<RoleModel> RetrieveRole(string roleCode, DataAccessLevel accessLevel, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();
        
        var relativeUrl = $"{ApiVersionPrefix}/Roles/{Uri.EscapeDataString(roleCode)}/byCode";
        Logger.LogDebug($"Retrieving data from {CombineUri(relativeUrl)}");
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(relativeUrl), ct))
            .WithOptions(false).WithCancellationToken(ct);

        request = request.WithArgument("AccessLevel".ToLower(), accessLevel);

        var result = await request.As<RoleModel>();
        return result;
    }
}
