using System.Collections.Generic;
using System.Security.Authentication;
using System.Security.Claims;

namespace ALTEVO.Core.Identity
{
	/// <summary>
	/// Getters documented with AuthenticationException throw when no principal is present; use the
	/// Is/Has/TryGet members to probe without throwing.
	/// </summary>
	public interface IRequestSecurityContext
	{
		/// <summary>
		/// Request claims if already authenticated.
		/// </summary>
		ClaimsPrincipal? User { get; }

		/// <summary>
		/// Access token if authenticated by Jwt.
		/// </summary>
		string? AccessToken { get; }

		/// <summary>
		/// Client identifier.
		/// </summary>
		/// <exception cref="AuthenticationException"/>
		string? ClientId { get; }

		/// <summary>
		/// User identifier.
		/// </summary>
		/// <exception cref="AuthenticationException"/>
		string? UserId { get; }

		/// <summary>
		/// Tenant identifier.
		/// </summary>
		/// <exception cref="AuthenticationException"/>
		string? TenantId { get; }

		/// <summary>
		/// Genera un AccountId teniendo en cuenta el cliente, usuario y organización activos actualmente.
		/// </summary>
		/// <exception cref="AuthenticationException"/>
		AccountId? AccountId { get; }

		/// <summary>
		/// Organizaciones seleccionadas de la petición.
		/// </summary>
		/// <exception cref="AuthenticationException"/>
		IReadOnlyCollection<string> OrganizationCodes { get; }

		/// <summary>
		/// Organizaciones seleccionadas de la petición.
		/// </summary>
		/// <exception cref="AuthenticationException"/>
		IReadOnlyCollection<string> Organizations { get; }

		/// <summary>
		/// Indica la única organización actual seleccionada si lo solo hay una seleccionada.
		/// Si hay seleccionada más de una devuelve error.
		/// </summary>
		/// <exception cref="AuthenticationException"/>
		string? SelectedOrganizationId { get; }

		/// <summary>
		/// Indica la única organización actual seleccionada si lo solo hay una seleccionada.
		/// Si hay seleccionada más de una devuelve error.
		/// </summary>
		/// <exception cref="AuthenticationException"/>
		string? SelectedOrganizationCode { get; }

		/// <summary>
		/// Endpoint data.
		/// It contais any type of data asociated with the current endpoint.
		/// </summary>
		IReadOnlyDictionary<string, object> EndpointData { get; }

		/// <summary>
		/// Is RuntimeContext authenticated.
		/// </summary>
		bool IsAuthenticated { get; }

		/// <summary>
		/// Is RuntimeContext with user context.
		/// </summary>
		bool HasUserContext { get; }

		/// <summary>
		/// Is RuntimeContext with tenant context. For background tasks or basic tenant interaction.
		/// </summary>
		bool HasTenantContext { get; }

		/// <summary>
		/// Trying to get User ID.
		/// </summary>
		/// <param name="userId">User ID</param>
		/// <returns>Valid User ID exists or not.</returns>
		bool TryGetUserId(out string? userId);

		/// <summary>
		/// Trying to get Tenant ID.
		/// </summary>
		/// <param name="tenantId">TenantID</param>
		/// <returns>Valid Tenant ID exists or not.</returns>
		bool TryGetTenantId(out string? tenantId);

		/// <summary>
		/// Represent a authenticated Impersonated request.
		/// </summary>
		bool IsImpersonated { get; }

		/// <summary>
		/// Represent a authenticated Federated request.
		/// </summary>
		bool IsFederated { get; }

		/// <summary>
		/// Represent a authenticated via Client Certificate request.
		/// </summary>
		bool IsAuthenticatedByCertificate { get; }
	}
}
