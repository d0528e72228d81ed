/*
 * Input for IIdentityService.ImpersonateAsync, pairing the caller's runtime context with the
 * ClaimsPrincipal to impersonate. Both are stored without checks and exposed read-only.
 */
using System.Security.Claims;

namespace ALTEVO.Core.Identity.Authentication
{
	public class ImpersonationRequest
	{
		public ImpersonationRequest(
			IRuntimeContext originRuntimeContext,
			ClaimsPrincipal targetIdentity)
		{
			OriginRuntimeContext = originRuntimeContext;
			TargetIdentity = targetIdentity;
		}

		public IRuntimeContext OriginRuntimeContext { get; }

		public ClaimsPrincipal TargetIdentity { get; }
	}
}
