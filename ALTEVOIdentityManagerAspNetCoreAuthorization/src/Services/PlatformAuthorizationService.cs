/*
 * Answers role questions for the current caller, calling the identity manager client for role
 * lists and role membership. Membership answers are cached in memory per caller and role. Entries
 * expire after the configured period, or all together when ResetCache cancels the token they were
 * registered with. The tenant-owner shortcuts delegate to IsInRoleAsync or AuthorizeByRoleAsync,
 * while the space-owner check runs on the current user without the client or cache.
 */
using ALTEVO.Core.Identity;
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Identity.Options;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.IdentityManager.AspNetCore.Authorization.Config;
using ALTEVO.IdentityManager.Connector;
using Microsoft.Extensions.Caching.Memory;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Microsoft.Extensions.Primitives;
using System;
using System.Collections.Generic;
using System.Security.Claims;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.IdentityManager.AspNetCore.Authorization.Services;

public partial class PlatformAuthorizationService : IPlatformAuthorizationService
{
    protected ILogger<PlatformAuthorizationService> Log { get; }
    protected IIdentityManagerClient Client { get; }
    public IRuntimeContext Context { get; }
    protected IMemoryCache Cache { get; }

    protected SsoAuthOptions SsoAuthOptions { get; }
    protected AuthorizationServiceOptions Options { get; }

    private string ApiVersionPrefix => "api/v1";

    CancellationTokenSource CacheCts { get; set; }

    public PlatformAuthorizationService(
        ILogger<PlatformAuthorizationService> logger,
        IOptions<AuthorizationServiceOptions> options,
        IOptions<SsoAuthOptions> ssoAuthOptions,
        IIdentityManagerClient client,
        IRuntimeContext context,
        IMemoryCache cache
        )
    {
        Log = logger;
        Client = client;
        Context = context;
        Cache = cache;

        SsoAuthOptions = ssoAuthOptions.Value;
        // A null options value is replaced by defaults, so later reads of Options need no null
        // check.
        Options = options.Value ?? new AuthorizationServiceOptions();

        CacheCts = new CancellationTokenSource();
    }

    /// <summary>
    /// Keys separate non-tenant callers by client, tenant users by tenant and user, and tenant
    /// clients by tenant and client. For example, tenant t1 and user u7 asking for Admin gives
    /// "t1|u7|U|IsInRoleAsync|Admin".
    /// </summary>
    private string BuildRoleCacheKey(string typeName, ClaimsPrincipal user, string roleCode)
    {
        if (!user.IsTenantContext())
        {
            return $"Master|{user.GetClientId()}|C|{typeName}|{roleCode}";
        }
        else if (user.IsUserContext())
        {
            return $"{user.GetTenantId()}|{user.GetUserId()}|U|{typeName}|{roleCode}";
        }
        else
        {
            return $"{user.GetTenantId()}|{user.GetClientId()}|C|{typeName}|{roleCode}";
        }
    }

    /// <summary>
    /// Resets the internal authorization cache, e.g. IsInRoleAsync results queried within the last
    /// [AuthorizationServiceOptions.AuthorizeCacheExpiration].
    /// </summary>
    public void ResetCache()
    {
        // The new source is installed before the old one is cancelled. Entries added afterwards
        // register with the new token and survive; only entries bound to the old token are
        // evicted.
        CancellationTokenSource cts = CacheCts;
        CacheCts = new CancellationTokenSource();
        cts.Cancel();
    }

    public virtual async Task<ICollection<string>> GetRolesAsync(CancellationToken ct = default)
    {
        CollectionResult<string> result = await this.Client.Authorization.GetRoles(ct);
        // Returns null when the client returns no result.
        return result?.Items;
    }

    public virtual async Task<bool> IsInRoleAsync(string roleCode, CancellationToken ct = default)
    {
        string cacheKey = BuildRoleCacheKey(nameof(IsInRoleAsync), this.Context.Security.User, roleCode);

        // Both granted and denied answers are cached, so a role change shows only after expiry or
        // ResetCache.
        if (cacheKey != null && Cache.TryGetValue(cacheKey, out bool result))
        {
            return result;
        }

        ALTEVO.IdentityManager.Contracts.AuthorizationResultModel response = await this.Client.Authorization.IsInRole(roleCode, ct);

        result = response.AccessGranted;

        if (cacheKey != null)
        {
            MemoryCacheEntryOptions opt = new MemoryCacheEntryOptions();
            // Binding the entry to the current token lets ResetCache evict it before its
            // expiration.
            opt.AddExpirationToken(new CancellationChangeToken(CacheCts.Token));
            opt.SetAbsoluteExpiration(Options.AuthorizeCacheExpiration);
            Cache.Set(cacheKey, result, opt);
        }

        return result;
    }

    public virtual Task<bool> IsTenantOwnerRoleAsync(CancellationToken ct = default)
    {
        return this.IsInRoleAsync(BuiltInRoles.TenantOwner, ct);
    }

    public Task<bool> IsSpaceOwnerRoleAsync(CancellationToken ct = default)
    {
        bool result = Context.Security.User.IsSpaceOwnerRole(Log);

        return Task.FromResult(result);
    }

    public Task AuthorizeTenantOwnerRoleAsync(CancellationToken ct = default)
    {
        return this.AuthorizeByRoleAsync(BuiltInRoles.TenantOwner, ct);
    }

    public Task AuthorizeSpaceOwnerRoleAsync(CancellationToken ct = default)
    {
        return this.AuthorizeByRoleAsync(BuiltInRoles.SpaceOwner, ct);
    }
}
