/*
 * Contract for switching into another identity, which yields an impersonation context.
 */
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.Core.Identity.Authentication
{
	public interface IIdentityService
	{
		Task<IImpersonationContext> ImpersonateAsync(
			ImpersonationRequest impersonationRequest,
			CancellationToken ct = default);
	}
}
