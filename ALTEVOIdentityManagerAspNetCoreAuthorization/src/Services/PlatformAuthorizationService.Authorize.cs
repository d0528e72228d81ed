/*
 * Enforces role and permission checks by throwing on denial rather than returning a result.
 * AuthorizeAsync asks the remote authorization endpoint, treats a 403 as a refusal, and caches the
 * boolean per user and requirement until Options.AuthorizeCacheExpiration passes or CacheCts is
 * cancelled.
 */
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Identity.Exceptions;
using Microsoft.Extensions.Caching.Memory;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Primitives;
using Pathoschild.Http.Client;
using System.Net;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.IdentityManager.AspNetCore.Authorization.Services;

// The authorize half of the service (the other half was lost): both checks throw an
// UnauthorizedAccessException on denial, as the handler and the middleware expect.
public partial class PlatformAuthorizationService
{
    public virtual async Task AuthorizeByRoleAsync(string roleCode, CancellationToken ct = default)
    {
        if (!await this.IsInRoleAsync(roleCode, ct))
        {
            throw new UnauthorizedAccessByRoleException(roleCode);
        }
    }

    public virtual async Task AuthorizeAsync(RightObjectAuthorizationRequirement requirement, CancellationToken ct = default)
    {
        // A requirement without its own application code uses the configured one, and the resolved
        // code is what goes into the cache key.
        string applicationCode = requirement.ApplicationCode ?? Options.ApplicationCode;
        // Example: application A, right object R and permission P give the suffix A|R|P, passed
        // with the method name and current user.
        string cacheKey = BuildRoleCacheKey(nameof(AuthorizeAsync), this.Context.Security.User, $"{applicationCode}|{requirement.RightObjectCode}|{requirement.Permission}");

        // A granted or refused answer is cached like the role checks, until the expiration or ResetCache.
        if (!Cache.TryGetValue(cacheKey, out bool granted))
        {
            try
            {
                granted = (await this.Client.Authorization.Authorize(applicationCode, requirement.RightObjectCode, requirement.Permission, ct)).AccessGranted;
            }
            catch (ApiException ex) when (ex.Status == HttpStatusCode.Forbidden)
            {
                // A 403 is cached as a refusal; other API errors propagate and nothing is cached.
                granted = false;
            }

            MemoryCacheEntryOptions opt = new MemoryCacheEntryOptions();
            opt.AddExpirationToken(new CancellationChangeToken(CacheCts.Token));
            opt.SetAbsoluteExpiration(Options.AuthorizeCacheExpiration);
            Cache.Set(cacheKey, granted, opt);
        }

        // Cached refusals also throw, so a repeated denied call logs again without a remote
        // request.
        if (!granted)
        {
            Log.LogWarning("Access refused: {Permission} on right object {RightObjectCode} of {ApplicationCode}.", requirement.Permission, requirement.RightObjectCode, applicationCode);
            throw new UnauthorizedAccessByPermissionException(requirement.Permission, requirement.RightObjectCode, applicationCode);
        }
    }
}
