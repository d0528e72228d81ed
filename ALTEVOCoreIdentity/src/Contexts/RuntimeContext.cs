/*
 * Exposes the current security, trace and localization contexts by reading each scope accessor's
 * Context on every property access. Values therefore follow whichever scope is active when they
 * are read, not the one active at construction.
 */
namespace ALTEVO.Core.Identity.Contexts
{
	/// <summary>
	/// Datos web de ejecución.
	/// </summary>
	public class RuntimeContext(IScopeContextAccessor<IRequestSecurityContext> securityContextAccesor, IScopeContextAccessor<ITraceContext> traceContextAccesor, IScopeContextAccessor<ILocalizationContext> localizationContextAccesor) : IRuntimeContext
	{
		private IScopeContextAccessor<IRequestSecurityContext> SecurityAccesor { get; } = securityContextAccesor;

		private IScopeContextAccessor<ITraceContext> TraceAccesor { get; } = traceContextAccesor;

		private IScopeContextAccessor<ILocalizationContext> LocalizationAccesor { get; } = localizationContextAccesor;

		public IRequestSecurityContext Security => SecurityAccesor.Context;

		public ITraceContext Trace => TraceAccesor.Context;

		public ILocalizationContext Localization => LocalizationAccesor.Context;
	}
}
