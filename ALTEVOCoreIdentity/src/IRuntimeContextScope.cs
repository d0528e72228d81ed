using ALTEVO.Core.Identity.Options;
using Microsoft.AspNetCore.Http;
using System;
using System.Collections.Generic;
using System.Security.Claims;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.Core.Identity
{
	/// <summary>
	/// Interface to activate services execution inside this application process.
	/// </summary>
	public interface IRuntimeContextScope : IDisposable
	{
		/// <summary>
		/// Current DI scope provider.
		/// </summary>
		IServiceProvider ScopeProvider { get; }

		/// <summary>
		/// The current scope runtime context. Initialized within the runtime context scope.
		/// Null if no scope has been initialized.
		/// </summary>
		IRuntimeContext RuntimeContext { get; }

		/// <summary>
		/// The current scope SSO authentication option object.
		/// Initialized within the runtime context scope.
		/// Null if no scope has been initialized.
		/// </summary>
		SsoAuthOptions SsoAuthOptions { get; }

		/// <summary>
		/// Current internationalization scope context.
		/// Not null if no scope has been initialized.
		/// </summary>
		ILocalizationContext? LocalizationContext { get; set; }

		/// <summary>
		/// Current trace scope context.
		/// Not null if no scope has been initialized.
		/// </summary>
		ITraceContext? TraceContext { get; set; }

		/// <summary>
		/// Current security scope context.
		/// Null if no scope has been initialized.
		/// </summary>
		IRequestSecurityContext? RequestSecurityContext { get; set; }

		/// <summary>
		/// The current scope original http context accesor.
		/// Null if no scope has been initialized, or if this is a background job scope, or if the original http context has been suppressed.
		/// </summary>
		HttpContext? OriginalHttpContext { get; }

		/// <summary>
		/// Kept for compatibility; new code calls LocalImpersonate or ImpersonateAsync.
		/// </summary>
		[Obsolete("Use LocalImpersonate or ImpersonateAsync.")]
		void ImpersonateToIdentity(ClaimsPrincipal impersonatedUser, string traceId, IReadOnlyDictionary<string, object>? endpointData = null);

		/// <summary>
		/// Always use RuntimeContextScope.Local.Impersonate(...) inside a using context
		/// to manage the impersonate and restore session automatically.
		/// </summary>
		/// <param name="impersonatedUser">The new identity to switch to inside the RuntimeContextScope.Impersonate.Identity context.</param>
		/// <param name="endpointData">Endpoint data</param>
		void LocalImpersonate(ClaimsPrincipal impersonatedUser, string traceId, IReadOnlyDictionary<string, object>? endpointData = null);

		/// <summary>
		/// Overload taking the origin trace context so the impersonated scope keeps the caller's
		/// trace id.
		/// </summary>
		[Obsolete("Use LocalImpersonate or ImpersonateAsync.")]
		void ImpersonateToIdentity(ClaimsPrincipal impersonatedUser, ITraceContext originTraceContext, IReadOnlyDictionary<string, object>? endpointData = null);

		/// <summary>
		/// Always use RuntimeContextScope.LocalImpersonate(...) inside a using context
		/// to manage the impersonate and restore session automatically.
		/// </summary>
		/// <param name="impersonatedUser">The new identity to switch to inside the RuntimeContextScope.Impersonate.Identity context.</param>
		/// <param name="originTraceContext">Origin trace context to use in the new context.</param>
		/// <param name="endpointData">Endpoint data</param>
		void LocalImpersonate(ClaimsPrincipal impersonatedUser, ITraceContext originTraceContext, IReadOnlyDictionary<string, object>? endpointData = null);

		/// <summary>
		/// Async impersonation that returns the principal now in effect for the scope.
		/// </summary>
		Task<ClaimsPrincipal> ImpersonateAsync(ClaimsPrincipal targetIdentity, CancellationToken ct = default);

		/// <summary>
		/// Each parameter is nullable, so federation can change the tenant or organization
		/// selection independently.
		/// </summary>
		Task<ClaimsPrincipal> FederateAsync(string? tenantId, string? organizationId, string? organizationCode, CancellationToken ct = default);

		/// <summary>
		/// Can be impersonate?
		/// </summary>
		bool CanBeLocalImpersonate { get; }

		/// <summary>
		/// Can be impersonate?
		/// </summary>
		bool CanBeImpersonate { get; }

		/// <summary>
		/// Invalidate current IHttpContextAccessor mapps to null when trying to access to its HTTP context.
		/// Be sure to restore the http context always via IRuntimeContextScope.RestoreHttpContext.
		/// </summary>
		void SuppressHttpContext();

		/// <summary>
		/// Restore current IHttpContextAccessor using the internal stored http context in the constructor if needed.
		/// </summary>
		void RestoreHttpContext();

		/// <summary>
		/// Avoid the replacement of the ScopeContextAccessor&lt;IRequestSecurityContext&gt; when new runtime hosts are created.
		/// </summary>
		void SuppressSecurityContextAccessor();

		/// <summary>
		/// Re-enable the replacement of the ScopeContextAccessor&lt;IRequestSecurityContext&gt; when new runtime hosts are created.
		/// </summary>
		void RestoreSecurityContextAccessor();
	}
}
