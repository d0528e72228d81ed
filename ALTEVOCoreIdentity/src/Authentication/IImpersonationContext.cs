/*
 * Result of impersonation: the origin runtime context, the issued token and its type, and the
 * resulting security, trace and localization contexts.
 */
namespace ALTEVO.Core.Identity.Authentication
{
	public interface IImpersonationContext
	{
		public IRuntimeContext OriginRuntimeContext { get; }

		public string AccessToken { get; }

		public string TokenType { get; }

		public IRequestSecurityContext SecurityContext { get; }

		public ITraceContext TraceContext { get; }

		public ILocalizationContext LocalizationContext { get; }
	}
}
