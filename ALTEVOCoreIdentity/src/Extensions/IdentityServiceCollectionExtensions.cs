/*
 * Registers per-scope context plumbing with dependency injection. For each context interface, one
 * scoped holder is registered and exposed as its accessor, and the interface itself resolves
 * transiently to whatever the holder currently contains. Request middleware or a
 * RuntimeContextScope fills the holders, so a context resolved before that is null. A runtime
 * context, a singleton security context accessor and a context scope are added on top. Most calls
 * use TryAdd, so earlier registrations win.
 */
using ALTEVO.Core.Identity.Accessors;
using ALTEVO.Core.Identity.Authentication;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.DependencyInjection.Extensions;

namespace ALTEVO.Core.Identity.Extensions;

public static class IdentityServiceCollectionExtensions
{
    /// <summary>
    /// Add scoped required context with generated accessor.
    /// </summary>
    public static IServiceCollection TryAddScopedContextAccessor<TContextInterface>(this IServiceCollection services)
        where TContextInterface : class
    {
        services.TryAddScoped<ScopedContextHolder<TContextInterface>>();
        // The accessor is resolved from the holder registration, so within one scope both service
        // types share a single instance.
        services.TryAddScoped<IScopeContextAccessor<TContextInterface>>(sp => sp.GetRequiredService<ScopedContextHolder<TContextInterface>>());
        return services;
    }

    public static IServiceCollection TryAddScopedContext<TContextInterface>(this IServiceCollection services)
        where TContextInterface : class
    {
        // Because this is transient, each resolution reads the holder's current value, and a value
        // set later in the scope is seen by later resolutions. An unset holder yields null.
        services.TryAddTransient<TContextInterface>(sp => sp.GetRequiredService<IScopeContextAccessor<TContextInterface>>().Context!);
        return services;
    }

    public static IServiceCollection AddRuntimeContexts(this IServiceCollection services)
    {
        services.AddRuntimeContexts<Contexts.RuntimeContext>();
        return services;
    }

    public static IServiceCollection AddRuntimeContexts<TRuntimeContextImpl>(this IServiceCollection services)
        where TRuntimeContextImpl : class, IRuntimeContext
    {
        services.TryAddScopedContextAccessor<IRequestSecurityContext>();
        services.TryAddScopedContext<IRequestSecurityContext>();

        services.TryAddScopedContextAccessor<ILocalizationContext>();
        services.TryAddScopedContext<ILocalizationContext>();

        services.TryAddScopedContextAccessor<ITraceContext>();
        services.TryAddScopedContext<ITraceContext>();

        services.TryAddScopedContextAccessor<IImpersonationContext>();
        services.TryAddScopedContext<IImpersonationContext>();

        services.TryAddScoped<IRuntimeContext, TRuntimeContextImpl>();
        //If security context accessor doesn't exit, we can register it as singleton
        services.TryAddSingleton<ISecurityContextAccessor, SecurityContextAccessor>();

        return services;
    }

    /// <summary>
    /// Register RuntimeContextScope default implementation for IRuntimeContextScope service.
    /// </summary>
    public static IServiceCollection AddRuntimeContextScope(this IServiceCollection services)
    {
        services.AddRuntimeContextScope<RuntimeContextScope>();
        return services;
    }

    public static IServiceCollection AddRuntimeContextScope<TRuntimeContextScopeImplementation>(this IServiceCollection services)
        where TRuntimeContextScopeImplementation : class, IRuntimeContextScope
    {
        // This uses plain Add, so calling it twice adds a second registration, and a single
        // resolution returns the last one.
        services.AddTransient<IRuntimeContextScope, TRuntimeContextScopeImplementation>();
        return services;
    }
}
