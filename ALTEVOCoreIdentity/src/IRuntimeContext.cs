namespace ALTEVO.Core.Identity
{
	/// <summary>
	/// App RuntimeContext.
	/// </summary>
	public interface IRuntimeContext
	{
		/// <summary>
		/// Localization context.
		/// </summary>
		ILocalizationContext Localization { get; }

		/// <summary>
		/// Trace context.
		/// </summary>
		ITraceContext Trace { get; }

		/// <summary>
		/// Runtime request security context (LoginUser).
		/// </summary>
		IRequestSecurityContext Security { get; }
	}
}
