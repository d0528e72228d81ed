/*
 * Builds authorization policies on demand for names produced by RightObjectAuthorizeAttribute.
 * Every other name, plus the default and fallback policies, goes to a standard provider built from
 * the same options.
 */
using ALTEVO.Core.Identity.Authorization;
using Microsoft.AspNetCore.Authorization;
using Microsoft.Extensions.Options;
using System.Threading.Tasks;

namespace ALTEVO.IdentityManager.AspNetCore.Authorization;

public class RightObjectAuthorizationPolicyProvider : IAuthorizationPolicyProvider
{
    protected DefaultAuthorizationPolicyProvider FallbackPolicyProvider { get; }

    public RightObjectAuthorizationPolicyProvider(IOptions<AuthorizationOptions> options)
    {
        FallbackPolicyProvider = new DefaultAuthorizationPolicyProvider(options);
    }

    public Task<AuthorizationPolicy> GetDefaultPolicyAsync() => FallbackPolicyProvider.GetDefaultPolicyAsync();

    public Task<AuthorizationPolicy> GetFallbackPolicyAsync() => FallbackPolicyProvider.GetFallbackPolicyAsync();

    public Task<AuthorizationPolicy> GetPolicyAsync(string policyName)
    {
        // The prefix is matched ignoring case.
        if (policyName.StartsWith(RightObjectAuthorizeAttribute.RightObjectPolicyPrefix, System.StringComparison.OrdinalIgnoreCase))
        {
            AuthorizationPolicyBuilder policy = new AuthorizationPolicyBuilder();

            // The text after the prefix is the requirement's JSON. A new single-requirement policy
            // is built on every call, and malformed JSON makes deserialization throw.
            RightObjectRequirement requirement = RightObjectRequirement.FromJson(policyName.Substring(RightObjectAuthorizeAttribute.RightObjectPolicyPrefix.Length));
            policy.AddRequirements(requirement);

            return Task.FromResult(policy.Build());
        }
        else
            return this.FallbackPolicyProvider.GetPolicyAsync(policyName);
    }
}
