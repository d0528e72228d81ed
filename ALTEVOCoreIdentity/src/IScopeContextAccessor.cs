namespace ALTEVO.Core.Identity
{
	/// <summary>
	/// Helper to manage runtime context with async locals.
	/// </summary>
	/// <typeparam name="TContext">Scoped context type</typeparam>
	public interface IScopeContextAccessor<TContext>
	{
		/// <summary>
		/// Context of the currently active scope.
		/// </summary>
		TContext Context { get; }
	}
}
