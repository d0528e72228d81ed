/*
 * Runs a caller's asynchronous delegate inside a fresh dependency-injection scope whose runtime
 * context has been set up for a service identity acting on a chosen tenant, and optionally on a
 * chosen organization. Each overload follows the same steps. It creates the scope, resolves
 * IRuntimeContextScope and pins the tenant context to the target tenant. It then installs
 * security, localization and trace contexts built from a plain client principal and impersonates a
 * second principal that carries the tenant, the organization when given, the locale and the
 * "Platform" authentication type. Finally it awaits the delegate. The overloads differ only in
 * whether they start from an IServiceClient or an IServiceProvider, whether they take organization
 * arguments, and whether the delegate returns a value.
 */
using System.Security.Claims;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Identity.Contexts;
using ALTEVO.Core.Multitenancy;
using Microsoft.Extensions.DependencyInjection;

namespace SYTANIA.NEO.CL.Morpheus.Core.Extensions;

/// <summary>
/// Extension methods that give callers a tenant-scoped service identity without an incoming
/// request. All eight overloads repeat the same setup sequence, so a change to one should be
/// mirrored in the other seven.
/// </summary>
public static class LocalServiceClientExtension
{
    /// <summary>
    /// Both using declarations stay in scope until the awaited delegate finishes. The delegate
    /// therefore always runs against live services, and disposal happens afterwards in reverse
    /// order: the runtime scope first, then the DI scope. An exception thrown by the delegate still
    /// triggers both disposals. The IRuntimeContextScope passed to the delegate belongs to this
    /// method, so the delegate must not keep it past its own completion.
    /// </summary>
    public static async Task RunAsService(this IServiceClient client,
        Func<IRuntimeContextScope, CancellationToken, Task> action,
        string targetTenantId,
        string targetOrganizationId,
        string targetOrganizationCode,
        string traceId,
        CancellationToken ct = default(CancellationToken))
    {
        using IServiceScope serviceScope = client.ServiceProvider.CreateScope();
        using IRuntimeContextScope runtimeScope = serviceScope.ServiceProvider.GetRequiredService<IRuntimeContextScope>();
        // The tenant context is set first, before any other contexts are built from this scope.
        // The tenant is created with only its id and a null second argument.
        runtimeScope.ScopeProvider.GetRequiredService<ITenantContextHolder>().TenantContext = new TenantContext
        {
            Tenant = new TenantInfo(targetTenantId, null)
        };
        // The language code is read before LocalizationContext is replaced below. If Localization
        // is null, or its LanguageCode is null, the code falls back to the default. For example, a
        // null Localization yields ClaimsPrincipalExtensions.DefaultLanguageCode.
        string cultureInfoCode = runtimeScope.RuntimeContext.Localization?.LanguageCode ?? ClaimsPrincipalExtensions.DefaultLanguageCode;
        // This first principal carries only the SSO client id and the "Platform" authentication
        // type, with no tenant or organization. It feeds the security and localization contexts
        // assigned below.
        ClaimsPrincipal claimsPrincipal = ClaimsPrincipalBuilder.CreateClientPrincipal(runtimeScope.SsoAuthOptions.ClientId).AddAuthenticateType("Platform").Build();
        // A null, empty or whitespace-only traceId is replaced with a new GUID string, while any
        // other value is kept as given. For example, "   " becomes a new 36-character hyphenated
        // GUID, and "job-7" stays "job-7". The same id is later used by both TraceContext and
        // LocalImpersonate.
        if (string.IsNullOrWhiteSpace(traceId))
        {
            traceId = Guid.NewGuid().ToString();
        }

        // These three assignments replace the scope's security, localization and trace contexts
        // with values built from the client-only principal and the resolved trace id.
        runtimeScope.RequestSecurityContext =
            new RequestSecurityContext(claimsPrincipal);            
        runtimeScope.LocalizationContext = new LocalizationContext(claimsPrincipal);            
        runtimeScope.TraceContext = new TraceContext(traceId);            
        // The impersonated principal adds the target tenant, the selected organization id and
        // code, and the locale captured earlier, on top of the same client id and authentication
        // type.
        ClaimsPrincipal claimsPrincipal2 = ClaimsPrincipalBuilder.CreateClientPrincipal(runtimeScope.SsoAuthOptions.ClientId, targetTenantId).AddSelectedOrganization(targetOrganizationId, targetOrganizationCode).AddLocale(cultureInfoCode).AddAuthenticateType("Platform").Build();
        // Impersonation happens after the base contexts are assigned and before the delegate runs,
        // so the delegate sees the tenant and organization identity rather than the bare client
        // one.
        runtimeScope.LocalImpersonate(claimsPrincipal2, traceId);
        // Awaiting here, rather than returning the task, keeps the scopes undisposed until the
        // delegate completes.
        await action(runtimeScope, ct);
    }

    /// <summary>
    /// Generic form of the organization-aware IServiceClient overload that returns the delegate's
    /// result. Its CancellationToken has no default, so callers must pass one explicitly.
    /// </summary>
    public static async Task<T> RunAsService<T>(this IServiceClient client,
        Func<IRuntimeContextScope, CancellationToken, Task<T>> action,
        string targetTenantId,
        string targetOrganizationId,
        string targetOrganizationCode,
        string traceId,
        CancellationToken ct)
    {
        using IServiceScope serviceScope = client.ServiceProvider.CreateScope();
        using IRuntimeContextScope runtimeScope = serviceScope.ServiceProvider.GetRequiredService<IRuntimeContextScope>();
        runtimeScope.ScopeProvider.GetRequiredService<ITenantContextHolder>().TenantContext = new TenantContext
        {
            Tenant = new TenantInfo(targetTenantId, null)
        };
        string cultureInfoCode = runtimeScope.RuntimeContext.Localization?.LanguageCode ?? ClaimsPrincipalExtensions.DefaultLanguageCode;
        ClaimsPrincipal claimsPrincipal = ClaimsPrincipalBuilder.CreateClientPrincipal(runtimeScope.SsoAuthOptions.ClientId).AddAuthenticateType("Platform").Build();
        if (string.IsNullOrWhiteSpace(traceId))
        {
            traceId = Guid.NewGuid().ToString();
        }

        runtimeScope.RequestSecurityContext =
            new RequestSecurityContext(claimsPrincipal);            
        runtimeScope.LocalizationContext = new LocalizationContext(claimsPrincipal);            
        runtimeScope.TraceContext = new TraceContext(traceId);            
        ClaimsPrincipal claimsPrincipal2 = ClaimsPrincipalBuilder.CreateClientPrincipal(runtimeScope.SsoAuthOptions.ClientId, targetTenantId).AddSelectedOrganization(targetOrganizationId, targetOrganizationCode).AddLocale(cultureInfoCode).AddAuthenticateType("Platform").Build();
        runtimeScope.LocalImpersonate(claimsPrincipal2, traceId);
        // The delegate's result is returned only after it completes. Both scopes are disposed
        // after that, not before.
        return await action(runtimeScope, ct);
    }

    /// <summary>
    /// IServiceClient overload without organization arguments. The impersonated principal carries
    /// the tenant and locale but no selected organization.
    /// </summary>
    public static async Task RunAsService(this IServiceClient client,
        Func<IRuntimeContextScope, CancellationToken, Task> action,
        string targetTenantId,
        string traceId,
        CancellationToken ct = default)
    {
        using IServiceScope serviceScope = client.ServiceProvider.CreateScope();
        using IRuntimeContextScope runtimeScope = serviceScope.ServiceProvider.GetRequiredService<IRuntimeContextScope>();
        runtimeScope.ScopeProvider.GetRequiredService<ITenantContextHolder>().TenantContext = new TenantContext
        {
            Tenant = new TenantInfo(targetTenantId, null)
        };
        string cultureInfoCode = runtimeScope.RuntimeContext.Localization?.LanguageCode ?? ClaimsPrincipalExtensions.DefaultLanguageCode;
        ClaimsPrincipal claimsPrincipal = ClaimsPrincipalBuilder.CreateClientPrincipal(runtimeScope.SsoAuthOptions.ClientId).AddAuthenticateType("Platform").Build();
        if (string.IsNullOrWhiteSpace(traceId))
        {
            traceId = Guid.NewGuid().ToString();
        }

        runtimeScope.RequestSecurityContext =
            new RequestSecurityContext(claimsPrincipal);            
        runtimeScope.LocalizationContext = new LocalizationContext(claimsPrincipal);            
        runtimeScope.TraceContext = new TraceContext(traceId);            
        // Unlike the organization overloads, AddSelectedOrganization is not called here, so the
        // principal holds only the client id, tenant, locale and authentication type.
        ClaimsPrincipal claimsPrincipal2 = ClaimsPrincipalBuilder.CreateClientPrincipal(runtimeScope.SsoAuthOptions.ClientId, targetTenantId).AddLocale(cultureInfoCode).AddAuthenticateType("Platform").Build();
        runtimeScope.LocalImpersonate(claimsPrincipal2, traceId);
        // The delegate runs under the tenant-only impersonated identity set up on the previous
        // line.
        await action(runtimeScope, ct);
    }

    /// <summary>
    /// Result-returning variant of the tenant-only IServiceClient overload. Here the
    /// CancellationToken is optional.
    /// </summary>
    public static async Task<T> RunAsService<T>(this IServiceClient client,
        Func<IRuntimeContextScope, CancellationToken, Task<T>> action,
        string targetTenantId,
        string traceId,
        CancellationToken ct = default)
    {
        using IServiceScope serviceScope = client.ServiceProvider.CreateScope();
        using IRuntimeContextScope runtimeScope = serviceScope.ServiceProvider.GetRequiredService<IRuntimeContextScope>();
        runtimeScope.ScopeProvider.GetRequiredService<ITenantContextHolder>().TenantContext = new TenantContext
        {
            Tenant = new TenantInfo(targetTenantId, null)
        };
        string cultureInfoCode = runtimeScope.RuntimeContext.Localization?.LanguageCode ?? ClaimsPrincipalExtensions.DefaultLanguageCode;
        ClaimsPrincipal claimsPrincipal = ClaimsPrincipalBuilder.CreateClientPrincipal(runtimeScope.SsoAuthOptions.ClientId).AddAuthenticateType("Platform").Build();
        if (string.IsNullOrWhiteSpace(traceId))
        {
            traceId = Guid.NewGuid().ToString();
        }

        runtimeScope.RequestSecurityContext =
            new RequestSecurityContext(claimsPrincipal);            
        runtimeScope.LocalizationContext = new LocalizationContext(claimsPrincipal);            
        runtimeScope.TraceContext = new TraceContext(traceId);            
        // As in the other tenant-only overloads, the impersonated principal carries no
        // organization claims.
        ClaimsPrincipal claimsPrincipal2 = ClaimsPrincipalBuilder.CreateClientPrincipal(runtimeScope.SsoAuthOptions.ClientId, targetTenantId).AddLocale(cultureInfoCode).AddAuthenticateType("Platform").Build();
        runtimeScope.LocalImpersonate(claimsPrincipal2, traceId);
        return await action(runtimeScope, ct);
    }

    /// <summary>
    /// Same flow as the IServiceClient overloads, but the scope is created directly from the
    /// IServiceProvider this method extends, not from a client's ServiceProvider property. The
    /// parameter is still named client.
    /// </summary>
    public static async Task RunAsService(this IServiceProvider client,
        Func<IRuntimeContextScope, CancellationToken, Task> action,
        string targetTenantId,
        string targetOrganizationId,
        string targetOrganizationCode,
        string traceId,
        CancellationToken ct = default(CancellationToken))
    {
        using IServiceScope serviceScope = client.CreateScope();
        using IRuntimeContextScope runtimeScope = serviceScope.ServiceProvider.GetRequiredService<IRuntimeContextScope>();
        runtimeScope.ScopeProvider.GetRequiredService<ITenantContextHolder>().TenantContext = new TenantContext
        {
            Tenant = new TenantInfo(targetTenantId, null)
        };
        string cultureInfoCode = runtimeScope.RuntimeContext.Localization?.LanguageCode ?? ClaimsPrincipalExtensions.DefaultLanguageCode;
        ClaimsPrincipal claimsPrincipal = ClaimsPrincipalBuilder.CreateClientPrincipal(runtimeScope.SsoAuthOptions.ClientId).AddAuthenticateType("Platform").Build();
        if (string.IsNullOrWhiteSpace(traceId))
        {
            traceId = Guid.NewGuid().ToString();
        }

        runtimeScope.RequestSecurityContext =
            new RequestSecurityContext(claimsPrincipal);            
        runtimeScope.LocalizationContext = new LocalizationContext(claimsPrincipal);            
        runtimeScope.TraceContext = new TraceContext(traceId);            
        // This principal includes the organization claims, which matches the IServiceClient
        // organization overloads.
        ClaimsPrincipal claimsPrincipal2 = ClaimsPrincipalBuilder.CreateClientPrincipal(runtimeScope.SsoAuthOptions.ClientId, targetTenantId).AddSelectedOrganization(targetOrganizationId, targetOrganizationCode).AddLocale(cultureInfoCode).AddAuthenticateType("Platform").Build();
        runtimeScope.LocalImpersonate(claimsPrincipal2, traceId);
        await action(runtimeScope, ct);
    }

    /// <summary>
    /// Result-returning organization overload for IServiceProvider. Like its IServiceClient
    /// counterpart, it requires an explicit CancellationToken.
    /// </summary>
    public static async Task<T> RunAsService<T>(this IServiceProvider client,
        Func<IRuntimeContextScope, CancellationToken, Task<T>> action,
        string targetTenantId,
        string targetOrganizationId,
        string targetOrganizationCode,
        string traceId,
        CancellationToken ct)
    {
        using IServiceScope serviceScope = client.CreateScope();
        using IRuntimeContextScope runtimeScope = serviceScope.ServiceProvider.GetRequiredService<IRuntimeContextScope>();
        runtimeScope.ScopeProvider.GetRequiredService<ITenantContextHolder>().TenantContext = new TenantContext
        {
            Tenant = new TenantInfo(targetTenantId, null)
        };
        string cultureInfoCode = runtimeScope.RuntimeContext.Localization?.LanguageCode ?? ClaimsPrincipalExtensions.DefaultLanguageCode;
        ClaimsPrincipal claimsPrincipal = ClaimsPrincipalBuilder.CreateClientPrincipal(runtimeScope.SsoAuthOptions.ClientId).AddAuthenticateType("Platform").Build();
        if (string.IsNullOrWhiteSpace(traceId))
        {
            traceId = Guid.NewGuid().ToString();
        }

        runtimeScope.RequestSecurityContext =
            new RequestSecurityContext(claimsPrincipal);            
        runtimeScope.LocalizationContext = new LocalizationContext(claimsPrincipal);            
        runtimeScope.TraceContext = new TraceContext(traceId);            
        // The tenant, organization, locale and authentication type are combined into the identity
        // that the delegate will run under.
        ClaimsPrincipal claimsPrincipal2 = ClaimsPrincipalBuilder.CreateClientPrincipal(runtimeScope.SsoAuthOptions.ClientId, targetTenantId).AddSelectedOrganization(targetOrganizationId, targetOrganizationCode).AddLocale(cultureInfoCode).AddAuthenticateType("Platform").Build();
        runtimeScope.LocalImpersonate(claimsPrincipal2, traceId);
        return await action(runtimeScope, ct);
    }

    /// <summary>
    /// Tenant-only IServiceProvider overload. No organization is selected on the impersonated
    /// principal.
    /// </summary>
    public static async Task RunAsService(this IServiceProvider client,
        Func<IRuntimeContextScope, CancellationToken, Task> action,
        string targetTenantId,
        string traceId,
        CancellationToken ct = default)
    {
        using IServiceScope serviceScope = client.CreateScope();
        using IRuntimeContextScope runtimeScope = serviceScope.ServiceProvider.GetRequiredService<IRuntimeContextScope>();
        runtimeScope.ScopeProvider.GetRequiredService<ITenantContextHolder>().TenantContext = new TenantContext
        {
            Tenant = new TenantInfo(targetTenantId, null)
        };
        string cultureInfoCode = runtimeScope.RuntimeContext.Localization?.LanguageCode ?? ClaimsPrincipalExtensions.DefaultLanguageCode;
        ClaimsPrincipal claimsPrincipal = ClaimsPrincipalBuilder.CreateClientPrincipal(runtimeScope.SsoAuthOptions.ClientId).AddAuthenticateType("Platform").Build();
        if (string.IsNullOrWhiteSpace(traceId))
        {
            traceId = Guid.NewGuid().ToString();
        }

        runtimeScope.RequestSecurityContext =
            new RequestSecurityContext(claimsPrincipal);            
        runtimeScope.LocalizationContext = new LocalizationContext(claimsPrincipal);            
        runtimeScope.TraceContext = new TraceContext(traceId);            
        // The principal is built without AddSelectedOrganization, so only the tenant and locale
        // distinguish it from the base client principal.
        ClaimsPrincipal claimsPrincipal2 = ClaimsPrincipalBuilder.CreateClientPrincipal(runtimeScope.SsoAuthOptions.ClientId, targetTenantId).AddLocale(cultureInfoCode).AddAuthenticateType("Platform").Build();
        runtimeScope.LocalImpersonate(claimsPrincipal2, traceId);
        await action(runtimeScope, ct);
    }

    /// <summary>
    /// Result-returning tenant-only IServiceProvider overload. It is the last of the eight variants
    /// sharing this setup sequence.
    /// </summary>
    public static async Task<T> RunAsService<T>(this IServiceProvider client,
        Func<IRuntimeContextScope, CancellationToken, Task<T>> action,
        string targetTenantId,
        string traceId,
        CancellationToken ct = default)
    {
        using IServiceScope serviceScope = client.CreateScope();
        using IRuntimeContextScope runtimeScope = serviceScope.ServiceProvider.GetRequiredService<IRuntimeContextScope>();
        runtimeScope.ScopeProvider.GetRequiredService<ITenantContextHolder>().TenantContext = new TenantContext
        {
            Tenant = new TenantInfo(targetTenantId, null)
        };
        string cultureInfoCode = runtimeScope.RuntimeContext.Localization?.LanguageCode ?? ClaimsPrincipalExtensions.DefaultLanguageCode;
        ClaimsPrincipal claimsPrincipal = ClaimsPrincipalBuilder.CreateClientPrincipal(runtimeScope.SsoAuthOptions.ClientId).AddAuthenticateType("Platform").Build();
        if (string.IsNullOrWhiteSpace(traceId))
        {
            traceId = Guid.NewGuid().ToString();
        }

        runtimeScope.RequestSecurityContext =
            new RequestSecurityContext(claimsPrincipal);            
        runtimeScope.LocalizationContext = new LocalizationContext(claimsPrincipal);            
        runtimeScope.TraceContext = new TraceContext(traceId);            
        ClaimsPrincipal claimsPrincipal2 = ClaimsPrincipalBuilder.CreateClientPrincipal(runtimeScope.SsoAuthOptions.ClientId, targetTenantId).AddLocale(cultureInfoCode).AddAuthenticateType("Platform").Build();
        runtimeScope.LocalImpersonate(claimsPrincipal2, traceId);
        // The result comes back through the awaited delegate. The runtime scope and the DI scope
        // are disposed after it completes.
        return await action(runtimeScope, ct);
    }
}
