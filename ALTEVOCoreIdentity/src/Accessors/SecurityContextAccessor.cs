using System.Threading;

namespace ALTEVO.Core.Identity.Accessors
{
	/// <summary>
	/// Holds the security context in a static AsyncLocal, so each async flow sees its own value.
	/// </summary>
	public class SecurityContextAccessor : ISecurityContextAccessor
	{
		private static readonly AsyncLocal<RequestSecurityContextHolder> RequestSecurityContextCurrent = new();

		public IRequestSecurityContext Security
		{
			// Null when nothing was set or the holder was cleared.
			get => RequestSecurityContextCurrent.Value?.Context;
			set
			{
				// The old holder is emptied before replacement, so flows that captured it also see
				// null.
				var holder = RequestSecurityContextCurrent.Value;

				if (holder != null)
				{
					// Clear current SecurityContext trapped in the AsyncLocals, as its done.
					holder.Context = null;
				}

				// Setting null only clears the current holder and installs no new one.
				if (value != null)
				{
					// Use an object indirection to hold the RequestSecurityContext instance
					// in the AsyncLocal, so it can be cleared in all ExecutionContexts when its cleared.
					RequestSecurityContextCurrent.Value = new RequestSecurityContextHolder { Context = value };
				}
			}
		}

		private sealed class RequestSecurityContextHolder
		{
			public IRequestSecurityContext Context;
		}
	}
}
