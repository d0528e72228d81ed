/*
 * Read-only holder implementing IImpersonationContext. The constructor stores each argument as
 * given, without null checks, and every property is get-only, so the values cannot change after
 * construction.
 */
namespace ALTEVO.Core.Identity.Authentication
{
	public class ImpersonationContext : IImpersonationContext
	{
		public ImpersonationContext(
			IRuntimeContext originRuntimeContext,
			string accessToken,
			string tokenType,
			IRequestSecurityContext securityContext,
			ITraceContext traceContext,
			ILocalizationContext localizationContext)
		{
			OriginRuntimeContext = originRuntimeContext;
			AccessToken = accessToken;
			TokenType = tokenType;
			SecurityContext = securityContext;
			TraceContext = traceContext;
			LocalizationContext = localizationContext;
		}

		public IRuntimeContext OriginRuntimeContext { get; }

		public string AccessToken { get; }

		public string TokenType { get; }

		public IRequestSecurityContext SecurityContext { get; }

		public ITraceContext TraceContext { get; }

		public ILocalizationContext LocalizationContext { get; }
	}
}
