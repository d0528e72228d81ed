/*
 * Holds a trace id, taken as given or from the ambient Activity id, with the HttpContext trace
 * identifier as fallback.
 */
using Microsoft.AspNetCore.Http;
using System.Diagnostics;

namespace ALTEVO.Core.Identity.Contexts
{
	public class TraceContext : ITraceContext
	{
		public static string TraceIdHeaderKey => "x-trace-id";

		public TraceContext(string traceId)
		{
			TraceId = traceId;
		}

		public TraceContext(HttpContext context)
		{
			TraceId = Activity.Current?.Id ?? context?.TraceIdentifier;
		}

		public string? TraceId { get; }
	}
}
