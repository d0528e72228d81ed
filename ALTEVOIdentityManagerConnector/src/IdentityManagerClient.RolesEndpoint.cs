/*
 * Reads roles and role memberships from the Identity Manager API. The member lookups work by role
 * code in two steps: a GET to Roles/{code}/byCode resolves the RoleModel, and its Id then builds
 * the Members or MemberOf path for a second GET. Both requests go through
 * AddAuthenticationAndHeaders, and the cancellation token is checked before the first call and
 * again between the two. Filter and paging objects add query arguments only when present, and the
 * two GetRoleByCodeAsync overloads differ in whether a missing role may come back as null.
 */
using ALTEVO.Core.ApiConnector;
using Pathoschild.Http.Client;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using System;
using ALTEVO.IdentityManager.Connector.Options;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.IdentityManager.Contracts.Filters;
using ALTEVO.Core.Paging.Contracts.Filters;
using Microsoft.Extensions.Logging;

namespace ALTEVO.IdentityManager.Connector;

public partial class IdentityManagerClient : IIdentityManagerClientRolesEndpoint
{
    /// <summary>
    /// With a null filter the query still carries kind set to RoleMemberFilterKind.All and both
    /// flags false; Name and Email are added only from a non-null filter with non-empty values.
    /// </summary>
    async Task<CollectionResult<RoleMemberModel>> IIdentityManagerClientRolesEndpoint.GetMembersForRoleCodeAsync(string roleCode, RoleMemberFilter filter, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Roles/{Uri.EscapeDataString(roleCode)}/byCode";
        Logger.LogDebug("Retrieving data from {Url}", CombineUri(resource));

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithCancellationToken(ct);

        // The role's Id, not the code the caller passed, names the member path, so this first
        // lookup must finish before the second request can be built.
        RoleModel role = await request.As<RoleModel>();
        // Cancellation requested while the first call ran stops the method here, before the second
        // request goes out.
        ct.ThrowIfCancellationRequested();

        resource = $"{ApiVersionPrefix}/Roles/{Uri.EscapeDataString(role.Id)}/Members";
        Logger.LogDebug("Retrieving data from {Url}", CombineUri(resource));

        request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithArgument("Kind".ToLower(), filter?.Kind ?? RoleMemberFilterKind.All)
            .WithArgument("IncludeIndirectAccounts", filter?.IncludeIndirectAccounts ?? false)
            .WithArgument("OnlySelectedOrganizationMembers", filter?.OnlySelectedOrganizationMembers ?? false)
            .WithOptions(false)
            .WithCancellationToken(ct);

        if(filter != null)
        {
            if (!string.IsNullOrEmpty(filter.Name))
                request = request.WithArgument("Name", filter.Name);
            if (!string.IsNullOrEmpty(filter.Email))
                request = request.WithArgument("Email", filter.Email);
        }
        
        return await request.As<CollectionResult<RoleMemberModel>>();
       
    }

    /// <summary>
    /// Same two-step lookup as the overload without paging; Offset and Limit are sent only when
    /// pagingFilter is non-null, so Offset 20 and Limit 10 both appear as query arguments, and a
    /// null pagingFilter sends neither.
    /// </summary>
    async Task<CollectionResult<RoleMemberModel>> IIdentityManagerClientRolesEndpoint.GetMembersForRoleCodeAsync(string roleCode, RoleMemberFilter filter, PagingFilter pagingFilter, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Roles/{Uri.EscapeDataString(roleCode)}/byCode";
        Logger.LogDebug("Retrieving data from {Url}", CombineUri(resource));

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithCancellationToken(ct);

        RoleModel role = await request.As<RoleModel>();
        ct.ThrowIfCancellationRequested();

        resource = $"{ApiVersionPrefix}/Roles/{Uri.EscapeDataString(role.Id)}/Members";
        Logger.LogDebug("Retrieving data from {Url}", CombineUri(resource));
        request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithArgument("Kind".ToLower(), filter?.Kind ?? RoleMemberFilterKind.All)
            .WithArgument("IncludeIndirectAccounts", filter?.IncludeIndirectAccounts ?? false)
            .WithArgument("OnlySelectedOrganizationMembers", filter?.OnlySelectedOrganizationMembers ?? false)
            .WithOptions(false)
            .WithCancellationToken(ct);

        if (pagingFilter != null)
        {
            request = request.WithArgument("Offset", pagingFilter.Offset);
            request = request.WithArgument("Limit", pagingFilter.Limit);
        }

        if (filter != null)
        {
            if (!string.IsNullOrEmpty(filter.Name))
                request = request.WithArgument("Name", filter.Name);
            if (!string.IsNullOrEmpty(filter.Email))
                request = request.WithArgument("Email", filter.Email);
        }

        return await request.As<CollectionResult<RoleMemberModel>>();
    }

    /// <summary>
    /// Resolves the role by code, then lists the MemberOf collection for its Id; unlike the member
    /// lookups, no kind, account or name filters are sent, only the optional Offset and Limit.
    /// </summary>
    async Task<CollectionResult<RoleMemberModel>> IIdentityManagerClientRolesEndpoint.GetMemberOfForRoleCodeAsync(string roleCode, PagingFilter pagingFilter, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Roles/{Uri.EscapeDataString(roleCode)}/byCode";
        Logger.LogDebug("Retrieving data from {Url}", CombineUri(resource));

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithCancellationToken(ct);

        RoleModel role = await request.As<RoleModel>();
        ct.ThrowIfCancellationRequested();

        resource = $"{ApiVersionPrefix}/Roles/{Uri.EscapeDataString(role.Id)}/MemberOf";
        Logger.LogDebug("Retrieving data from {Url}", CombineUri(resource));

        request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithOptions(false)
            .WithCancellationToken(ct);

        if (pagingFilter != null)
        {
            request = request.WithArgument("Offset", pagingFilter.Offset);
            request = request.WithArgument("Limit", pagingFilter.Limit);
        }

        return await request.As<CollectionResult<RoleMemberModel>>();
    }

    /// <summary>
    /// Returns the deserialized RoleModel directly and passes accessLevel as its enum name via
    /// ToString; this overload takes no acceptNotFound flag.
    /// </summary>
    async Task<RoleModel> IIdentityManagerClientRolesEndpoint.GetRoleByCodeAsync(string roleCode, DataAccessLevel accessLevel, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Roles/{Uri.EscapeDataString(roleCode)}/byCode";
        Logger.LogDebug("Retrieving data from {Url}", CombineUri(resource));

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithArgument("accessLevel", accessLevel.ToString())
            .WithCancellationToken(ct);
        
        RoleModel role = await request.As<RoleModel>();
        return role;
    }
    
    /// <summary>
    /// acceptNotFound goes both to WithOptions and to GetSingleResultAsync, so the request options
    /// and the result handling use the same flag; the nullable return type leaves room for a
    /// missing role.
    /// </summary>
    async Task<RoleModel?> IIdentityManagerClientRolesEndpoint.GetRoleByCodeAsync(string roleCode, bool acceptNotFound, DataAccessLevel accessLevel, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Roles/{Uri.EscapeDataString(roleCode)}/byCode";
        Logger.LogDebug("Retrieving data from {Url}", CombineUri(resource));

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithOptions(acceptNotFound)
            .WithArgument("accessLevel", accessLevel.ToString())
            .WithCancellationToken(ct);

        return await GetSingleResultAsync<RoleModel>(request, acceptNotFound, ct);
    }

    
}
