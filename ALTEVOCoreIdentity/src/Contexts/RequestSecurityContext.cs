/*
 * Wraps a ClaimsPrincipal as the per-request security context and answers identity questions
 * through claim extension methods on the principal. Identity getters first call
 * CheckAuthorization, which throws AuthenticationException when there is no principal. The boolean
 * flags instead return false for a null principal. The Try methods pair a flag with a getter, so
 * callers can check before reading.
 */
using System.Collections.Generic;
using System.Linq;
using System.Security.Claims;

namespace ALTEVO.Core.Identity.Contexts
{
	public class RequestSecurityContext : IRequestSecurityContext
	{
		/// <summary>
		/// AccessToken stays null with this constructor. A null endpointData becomes an empty
		/// dictionary, so EndpointData is never null.
		/// </summary>
		public RequestSecurityContext(ClaimsPrincipal user, IReadOnlyDictionary<string, object>? endpointData = null)
		{
			User = user;
			EndpointData = endpointData ?? new Dictionary<string, object>();
		}

		public RequestSecurityContext(ClaimsPrincipal user, string accessToken, IReadOnlyDictionary<string, object>? endpointData = null)
		{
			User = user;
			AccessToken = accessToken;
			EndpointData = endpointData ?? new Dictionary<string, object>();
		}

		/// <inheritdoc />
		public string? AccessToken { get; }

		/// <inheritdoc />
		public ClaimsPrincipal User { get; }

		private void CheckAuthorization()
		{
			//El método representa una poltica de autorización por añadidura a la protección de los atributos [Authorize]
			if (User is null)
			{
				throw new System.Security.Authentication.AuthenticationException();
			}
		}

		/// <inheritdoc />
		public string? ClientId
		{
			get
			{
				CheckAuthorization();
				return User.GetClientId();
			}
		}

		/// <inheritdoc />
		public string? UserId
		{
			get
			{
				CheckAuthorization();
				return User.GetUserId();
			}
		}

		/// <inheritdoc />
		public string? TenantId
		{
			get
			{
				CheckAuthorization();
				return User.GetTenantId();
			}
		}

		/// <inheritdoc />
		public AccountId? AccountId
		{
			get
			{
				// Unlike the other identity getters, this one does not call CheckAuthorization
				// first and hands the whole context to AccountId.CreateFromRuntimeContext.
				return AccountId.CreateFromRuntimeContext(this);
			}
		}

		/// <inheritdoc />
		public IReadOnlyCollection<string> OrganizationCodes
		{
			get
			{
				CheckAuthorization();
				return User.GetSelectedOrganizationsCodes();
			}
		}

		/// <inheritdoc />
		public IReadOnlyCollection<string> Organizations
		{
			get
			{
				CheckAuthorization();
				return User.GetSelectedOrganizations();
			}
		}

		/// <inheritdoc />
		public string? SelectedOrganizationId
		{
			get
			{
				CheckAuthorization();
				// One organization, for example {"org-a"}, gives "org-a", and none gives null. Two
				// or more make SingleOrDefault throw InvalidOperationException.
				return Organizations.SingleOrDefault();
			}
		}

		/// <inheritdoc />
		public string? SelectedOrganizationCode
		{
			get
			{
				CheckAuthorization();
				return OrganizationCodes.SingleOrDefault();
			}
		}

		/// <inheritdoc />
		public IReadOnlyDictionary<string, object> EndpointData { get; }

		/// <inheritdoc />
		public bool IsAuthenticated
		{
			get
			{
				return User is not null && User.IsAuthenticated();
			}
		}

		/// <inheritdoc />
		public bool HasUserContext
		{
			get
			{
				// Each flag requires an authenticated principal in addition to its own claim
				// check.
				return User is not null && User.IsAuthenticated() && User.IsUserContext();
			}
		}

		/// <inheritdoc />
		public bool HasTenantContext
		{
			get
			{
				return User is not null && User.IsAuthenticated() && User.IsTenantContext();
			}
		}

		/// <inheritdoc />
		public bool IsImpersonated
		{
			get
			{
				return User is not null && User.IsAuthenticated() && User.HasImpersonated();
			}
		}

		/// <inheritdoc />
		public bool IsFederated
		{
			get
			{
				return User is not null && User.IsAuthenticated() && User.HasFederated();
			}
		}

		/// <summary>
		/// A true result means HasUserContext held. The out value is whatever UserId returns, and
		/// that property is typed as nullable.
		/// </summary>
		public bool TryGetUserId(out string? userId)
		{
			if (HasUserContext)
			{
				userId = UserId;
				return true;
			}
			else
			{
				userId = null;
				return false;
			}
		}

		public bool TryGetTenantId(out string? tenantId)
		{
			if (HasTenantContext)
			{
				tenantId = TenantId;
				return true;
			}
			else
			{
				tenantId = null;
				return false;
			}
		}

		/// <inheritdoc />
		public bool IsAuthenticatedByCertificate
		{
			get
			{
				// The null-conditional operator makes a missing principal give false instead of
				// throwing.
				return User?.IsAuthenticatedByCertificate() ?? false;
			}
		}
	}
}
