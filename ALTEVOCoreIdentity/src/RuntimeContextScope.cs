/*
 * Creates a child DI scope whose context holders can be refilled with another identity, so code
 * can run as a given principal, a federated client principal or an impersonated identity. The
 * constructor captures the caller's runtime context and SSO options. Impersonation methods fill
 * the localization, security and trace holders of the child scope, then blank the HttpContext
 * accessor and point the security context accessor at the new security context. Dispose puts both
 * accessors back and disposes the child scope.
 */
using System.Security.Claims;
using ALTEVO.Core.Identity.Accessors;
using ALTEVO.Core.Identity.Authentication;
using ALTEVO.Core.Identity.Options;
using Microsoft.AspNetCore.Http;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Options;
using AltevoIdentity = ALTEVO.Core.Identity;

namespace ALTEVO.Core.Identity;

public class RuntimeContextScope : IRuntimeContextScope
{
    public RuntimeContextScope(IServiceProvider outerServiceProvider)
    {
        if (outerServiceProvider == null)
            throw new ArgumentNullException(nameof(outerServiceProvider));

        // GetRequiredService throws when IOptions is not registered, so the check below only
        // covers a null Value.
        var optionsAccessor = outerServiceProvider.GetRequiredService<IOptions<SsoAuthOptions>>();
        var options = optionsAccessor?.Value;

        if (options == null)
        {
            throw new Exception("SsoAuth section isn't defined.");
        }

        SsoAuthOptions = options;

        // Holders resolved from ScopeProvider belong to this child scope, apart from the outer
        // request's holders.
        Scope = outerServiceProvider.CreateScope();
        ScopeProvider = Scope.ServiceProvider;

        //Save request scope context

        try
        {
            // When resolving from the outer provider throws InvalidOperationException,
            // OuterRuntimeContext stays null, CanBeImpersonate is false, and ImpersonateAsync and
            // FederateAsync throw.
            OuterRuntimeContext = outerServiceProvider.GetService<IRuntimeContext>();
        }
        catch (InvalidOperationException)
        {
            // The nested or background scope
        }
    }

    /// <summary>
    /// Outer runtime context save from scope constructor - area, where scope was created.
    /// Check, if not null and authentication/authorization must be realized by service
    /// </summary>
    public IRuntimeContext? OuterRuntimeContext { get; private set; }

    public AltevoIdentity.Options.SsoAuthOptions SsoAuthOptions { get; }

    protected IServiceScope Scope { get; }
    public IServiceProvider ScopeProvider { get; }

    public HttpContext? OriginalHttpContext { get; private set; }

    protected IHttpContextAccessor? OriginalHttpContextAccessor { get; private set; }

    /// <summary>
    /// Resolved from the child scope on each access. The getters below read through it, while the
    /// setters write straight into the child holders.
    /// </summary>
    public IRuntimeContext RuntimeContext => ScopeProvider.GetRequiredService<IRuntimeContext>();

    public ILocalizationContext LocalizationContext
    {
        get => RuntimeContext.Localization;
        set
        {
            var contextHolder = ScopeProvider.GetRequiredService<ScopedContextHolder<ILocalizationContext>>();
            contextHolder.Context = value;
        }
    }

    public ITraceContext TraceContext
    {
        get => RuntimeContext.Trace;
        set
        {
            var contextHolder = ScopeProvider.GetRequiredService<ScopedContextHolder<ITraceContext>>();
            contextHolder.Context = value;
        }
    }
    public IRequestSecurityContext RequestSecurityContext
    {
        get => RuntimeContext.Security;
        set
        {
            var contextHolder = ScopeProvider.GetRequiredService<ScopedContextHolder<IRequestSecurityContext>>();
            contextHolder.Context = value;
        }
    }

    /// <summary>
    /// Holders are filled before SuppressSecurityContextAccessor runs, so that method copies the
    /// security context set here.
    /// </summary>
    public virtual void ImpersonateToIdentity(ClaimsPrincipal impersonatedUser, string traceId, IReadOnlyDictionary<string, object>? endpointData = null)
    {
        LocalizationContext = new Contexts.LocalizationContext(impersonatedUser);
        RequestSecurityContext = new Contexts.RequestSecurityContext(impersonatedUser, endpointData);
        TraceContext = new Contexts.TraceContext(traceId);

        SuppressHttpContext();
        SuppressSecurityContextAccessor();
    }

    public virtual void ImpersonateToIdentity(ClaimsPrincipal impersonatedUser,
        ITraceContext originTraceContext, IReadOnlyDictionary<string, object>? endpointData = null)
    {
        LocalizationContext = new Contexts.LocalizationContext(impersonatedUser);
        RequestSecurityContext = new Contexts.RequestSecurityContext(impersonatedUser, endpointData);
        TraceContext = new Contexts.TraceContext(originTraceContext.TraceId);

        SuppressHttpContext();
        SuppressSecurityContextAccessor();
    }

    /// <summary>
    /// Same steps as ImpersonateToIdentity; it needs no outer context or identity service, and
    /// CanBeLocalImpersonate returns true unconditionally.
    /// </summary>
    public virtual void LocalImpersonate(ClaimsPrincipal impersonatedUser, string traceId, IReadOnlyDictionary<string, object>? endpointData = null)
    {
        LocalizationContext = new Contexts.LocalizationContext(impersonatedUser);
        RequestSecurityContext = new Contexts.RequestSecurityContext(impersonatedUser, endpointData);
        TraceContext = new Contexts.TraceContext(traceId);

        SuppressHttpContext();
        SuppressSecurityContextAccessor();
    }

    public virtual void LocalImpersonate(ClaimsPrincipal impersonatedUser, ITraceContext originTraceContext, IReadOnlyDictionary<string, object>? endpointData = null)
    {
        LocalizationContext = new Contexts.LocalizationContext(impersonatedUser);
        RequestSecurityContext = new Contexts.RequestSecurityContext(impersonatedUser, endpointData);
        TraceContext = new Contexts.TraceContext(originTraceContext.TraceId);

        SuppressHttpContext();
        SuppressSecurityContextAccessor();
    }

    public bool CanBeLocalImpersonate => true;
    /// <summary>
    /// Checking this first avoids ImpersonateAsync's throws for a missing outer context or identity
    /// service. It also requires an authenticated outer user with a tenant context.
    /// </summary>
    public bool CanBeImpersonate => OuterRuntimeContext != null
                                && OuterRuntimeContext.Security.IsAuthenticated
                                && OuterRuntimeContext.Security.HasTenantContext
                                && ScopeProvider.GetService<IIdentityService>() != null;

    public virtual async Task<ClaimsPrincipal> ImpersonateAsync(ClaimsPrincipal targetIdentity, CancellationToken ct)
    {
        var outerRuntimeContext = OuterRuntimeContext;

        if (outerRuntimeContext == null)
        {
            throw new InvalidOperationException("Impersonation can't be execute because current scope doesn't contains outer runtime context. Anonymous context can't be impersonated.");
        }

        // If the child scope has no trace context yet, the outer one is copied in before the
        // identity service is called.
        if (TraceContext == null)
        {
            TraceContext = outerRuntimeContext.Trace;
        }

        var identityService = ScopeProvider.GetService<IIdentityService>();

        if (identityService == null)
        {
            throw new NotSupportedException("Service runtime doesn't support full impersonation with federation.");
        }

        var impersonationRequest = new ImpersonationRequest(outerRuntimeContext, targetIdentity);
        var impersonationHolder = ScopeProvider.GetRequiredService<ScopedContextHolder<IImpersonationContext>>();
        // The identity service builds the new contexts, and the impersonation, localization,
        // security and trace holders are replaced with its results before the accessors are
        // redirected.
        var impersonationContext = await identityService.ImpersonateAsync(impersonationRequest, ct);
        impersonationHolder.Context = impersonationContext;
        LocalizationContext = impersonationContext.LocalizationContext;
        RequestSecurityContext = impersonationContext.SecurityContext;
        TraceContext = impersonationContext.TraceContext;

        SuppressHttpContext();
        SuppressSecurityContextAccessor();

        // This check runs after the accessors were switched, so a throw here leaves them switched
        // until Dispose.
        if (RequestSecurityContext.User is null)
        {
            throw new UnauthorizedAccessException("Impersonation context can't be established.");
        }

        return RequestSecurityContext.User;
    }

    /// <summary>
    /// Authenticate current user into target tenant represented by organization.
    /// </summary>
    public virtual async Task<ClaimsPrincipal> FederateAsync(string tenantId, string organizationId, string organizationCode, CancellationToken ct)
    {
        var outerRuntimeContext = OuterRuntimeContext;

        if (outerRuntimeContext == null)
        {
            throw new InvalidOperationException("Federated access to target tenant can't be execute because current scope doesn't contains outer runtime context.");
        }

        // Example: FederateAsync("t1", "o1", "ORG") builds a client principal for this client id
        // in tenant t1 with organization o1/ORG selected and the caller's language. That principal
        // is then impersonated.
        var targetIdentityBuilder = ClaimsPrincipalBuilder
                                        .CreateClientPrincipal(SsoAuthOptions.ClientId, tenantId)
                                        .AddLocale(outerRuntimeContext.Localization.LanguageCode)
                                        .AddAuthenticateType("Platform");

        targetIdentityBuilder.AddSelectedOrganizationId(organizationId);
        targetIdentityBuilder.AddSelectedOrganizationCode(organizationCode);
        var targetIdentity = targetIdentityBuilder.Build();

        return await ImpersonateAsync(targetIdentity, ct);
    }

    public void SuppressHttpContext()
    {
        var httpContextAccessor = ScopeProvider.GetService<IHttpContextAccessor>();
        if (httpContextAccessor != null)
        {
            OriginalHttpContextAccessor = httpContextAccessor;
            // ??= keeps the first captured context, so a second suppression in the same scope
            // still restores the original request context rather than null.
            OriginalHttpContext ??= httpContextAccessor.HttpContext;
            httpContextAccessor.HttpContext = null;
        }
    }

    public void RestoreHttpContext()
    {
        if (OriginalHttpContextAccessor is null)
        {
            return;
        }

        // Clearing both fields makes a later call, e.g. from Dispose after a manual restore,
        // return early.
        OriginalHttpContextAccessor.HttpContext = OriginalHttpContext;
        OriginalHttpContextAccessor = null;
        OriginalHttpContext = null;
    }

    public void SuppressSecurityContextAccessor()
    {
        var securityContextAccessor = ScopeProvider.GetService<ISecurityContextAccessor>();
        if (securityContextAccessor != null)
        {
            // Points the accessor at the child scope's security context. AddRuntimeContexts
            // registers it as a singleton, so other resolvers see this value until it is restored.
            securityContextAccessor.Security = RequestSecurityContext;
        }
    }

    public void RestoreSecurityContextAccessor()
    {
        var outerRuntimeContext = OuterRuntimeContext;

        // Without an outer context, the accessor keeps the impersonated security context.
        if (outerRuntimeContext == null)
        {
            return;
        }

        ISecurityContextAccessor? securityContextAccessor = ScopeProvider.GetService<ISecurityContextAccessor>();
        if (securityContextAccessor != null)
        {
            securityContextAccessor.Security = outerRuntimeContext.Security;
        }
    }

    public void Dispose()
    {
        // Restores before disposing the scope while ScopeProvider can still resolve the accessor.
        RestoreHttpContext();
        RestoreSecurityContextAccessor();
        OuterRuntimeContext = null;
        Scope.Dispose();
    }

}
