using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.Core.Identity.Authorization
{
	/// <summary>
	/// Ensures that a user has at least one required right or any set of required rights (implementation).
	/// </summary>
	public interface IPlatformAuthorizationService
	{
		/// <summary>
		/// Clears cached role data, such as after the caller's identity changes.
		/// </summary>
		void ResetCache();
		Task<ICollection<string>> GetRolesAsync(CancellationToken ct = default);
		Task<bool> IsInRoleAsync(string roleCode, CancellationToken ct = default);
		Task<bool> IsTenantOwnerRoleAsync(CancellationToken ct = default);
		/// <summary>
		/// Authorize methods enforce the check that the matching Is method returns as a bool.
		/// </summary>
		Task AuthorizeTenantOwnerRoleAsync(CancellationToken ct = default);
		Task<bool> IsSpaceOwnerRoleAsync(CancellationToken ct = default);
		Task AuthorizeSpaceOwnerRoleAsync(CancellationToken ct = default);
		Task AuthorizeByRoleAsync(string roleCode, CancellationToken ct = default);
		/// <summary>
		/// Checks a right on an object, as opposed to the role-only checks above.
		/// </summary>
		Task AuthorizeAsync(RightObjectAuthorizationRequirement requirement, CancellationToken ct = default);
	}
}
