/*
 * Contract for the current request's trace id, which may be null.
 */
namespace ALTEVO.Core.Identity
{
	public interface ITraceContext
	{
		string? TraceId { get; }
	}
}
