namespace ALTEVO.Core.Identity.Accessors
{
	/// <summary>
	/// Use to access to scoped security context.
	/// For non http pipeline apps use SecurityContextAccessor directly in the service context.
	/// </summary>
	public interface ISecurityContextAccessor
	{
		/// <summary>
		/// Security context (current user identity).
		/// </summary>
		IRequestSecurityContext Security { get; set; }
	}
}
