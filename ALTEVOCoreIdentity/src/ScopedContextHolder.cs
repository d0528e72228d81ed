/*
 * Mutable per-scope slot for one context, read through the accessor interface.
 */
using ALTEVO.Core.Identity.Accessors;

namespace ALTEVO.Core.Identity;

public class ScopedContextHolder<TContext> : IScopeContextAccessor<TContext>
{
    public TContext? Context { get; set; }
}
