/*
 * Runs a caller's delegate while the Client property temporarily points to a client acting as this
 * service, scoped to a given tenant and organization. The first call builds a service principal,
 * installs it on the runtime scope, and resolves a fresh client from that scope. Later calls reuse
 * that client while the tenant and organization stay the same. If the caller is already this
 * service in the same tenant and selected organization, the injected client itself is adopted. The
 * finally block always restores the original client.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Resources;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Multitenancy;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Logging;
using System;
using System.Linq;
using System.Security.Claims;
using System.Threading;
using System.Threading.Tasks;

namespace SYTANIA.NEO.CL.Morpheus.Core.Clients
{
    public class ServiceClientHelper<IClient> : IServiceClientHelper<IClient>, IDisposable
    {
        /// <summary>
        /// Cached service client and the tenant/organization pair it was built for; a call with a
        /// different pair rebuilds it.
        /// </summary>
        IClient serviceClient = default;
        string serviceTenantId = default;
        string serviceOrganizationId = default;

        public ServiceClientHelper(IClient client, IServiceProvider serviceProvider, ILogger<ServiceClientHelper<IClient>> logger, IRuntimeContext runtimeContext)
        {
            Client = client;
            ServiceProvider = serviceProvider;
            Logger = logger;
            RuntimeContext = runtimeContext;
            // The scope is resolved once per helper, so every impersonation and client resolution
            // below goes through this same scope.
            Scope = ServiceProvider.GetRequiredService<IRuntimeContextScope>();
        }

        public IClient Client { get; protected set; }
        protected IServiceProvider ServiceProvider { get; }
        protected ILogger<ServiceClientHelper<IClient>> Logger { get; }
        protected IRuntimeContext RuntimeContext { get; }
        protected IRuntimeContextScope Scope { get; }

        public async Task<TResult> RunWithServiceIdentityAsync<TResult>(Func<Task<TResult>> function, string? tenantId = null, string? organizationId = null, string? organizationCode = null, CancellationToken ct = default)
        {
            IClient _activeClient = Client;

            try
            {
                // With no tenant given, all three values come from the current user, so any
                // organization arguments passed alongside are discarded.
                if (string.IsNullOrEmpty(tenantId))
                {
                    tenantId = RuntimeContext.Security.TenantId;
                    organizationId = RuntimeContext.Security.User.GetSelectedOrganizations().FirstOrDefault();
                    organizationCode = RuntimeContext.Security.User.GetSelectedOrganizationsCodes().FirstOrDefault();
                }
                // Null becomes empty so the Equals comparisons below can match a cached empty
                // organization; for example, two calls without an organization both compare "" to
                // "".
                organizationId = organizationId ?? string.Empty;
                // The injected client is adopted only on a first call, for a
                // Platform-authenticated account whose ServiceId equals the SSO client id
                // (case-insensitive), in the current tenant and first selected organization.
                if (RuntimeContext.Security.User.Identity!.AuthenticationType.Equals("Platform"))
                {
                    /* Check account is service. */
                    if (RuntimeContext.Security.AccountId.ServiceId?.ToLower() == Scope.SsoAuthOptions.ClientId?.ToLower() &&
                        serviceClient == null && tenantId == RuntimeContext.Security.TenantId)
                    {
                        /* Current account is Service */
                        if (organizationId == (RuntimeContext.Security.User.GetSelectedOrganizations().FirstOrDefault() ?? string.Empty))
                        {
                            serviceClient = Client;
                            serviceTenantId = tenantId;
                            serviceOrganizationId = organizationId;
                        }
                    }
                }
                // Rebuild when nothing is cached yet or the requested tenant or organization
                // differs from the cached pair.
                if (serviceClient == null || !tenantId.Equals(serviceTenantId) || !organizationId.Equals(serviceOrganizationId))
                {
                    Scope.ScopeProvider.GetRequiredService<ITenantContextHolder>().TenantContext = new TenantContext
                    {
                        Tenant = new TenantInfo(tenantId!, null)
                    };
                    var serviceIdentity = ClaimsPrincipalBuilder
                        .CreateClientPrincipal(Scope.SsoAuthOptions.ClientId!, tenantId!)
                        .AddLocale(RuntimeContext.Localization.LanguageCode);
                    // The organization claim is added only when both id and code are non-empty; an
                    // id without a code yields a tenant-only principal.
                    if (!string.IsNullOrEmpty(organizationId) && !string.IsNullOrEmpty(organizationCode))
                    {
                        serviceIdentity = serviceIdentity.AddSelectedOrganization(organizationId, organizationCode);
                    }
                    var principal = serviceIdentity.AddAuthenticateType("Platform")
                    .Build();
                    // Reuses the current trace id when there is one, otherwise generates a new
                    // GUID string.
                    if (RuntimeContext.Trace == null)
                    {
                        Scope.LocalImpersonate(principal, Guid.NewGuid().ToString());
                    }
                    else
                    {
                        Scope.LocalImpersonate(principal, RuntimeContext.Trace);
                    }
                    serviceTenantId = tenantId;
                    serviceOrganizationId = organizationId;
                    // The client is resolved only after the tenant context is set and
                    // LocalImpersonate has been called on the scope.
                    serviceClient = Scope.ScopeProvider.GetRequiredService<IClient>();
                }
                Client = serviceClient;

                return await function();
            }
            catch (Exception ex)
            {
                // At this point Client may already be the service client, so the logged type name
                // is the one active when the failure happened; throw keeps the original stack.
                Logger.LogError(string.Format(Messages.ServiceClientHelperException, Client?.GetType().Name, ex.Message, tenantId, organizationId), Array.Empty<object>());
                throw;
            }
            finally
            {
                // Runs on success and on failure, so the swapped client is visible only while the
                // delegate runs.
                Client = _activeClient;
            }
        }

        /// <summary>
        /// Casting Scope to IDisposable throws InvalidCastException if the resolved scope does not
        /// implement it.
        /// </summary>
        public void Dispose()
        {
            ((IDisposable)this.Scope).Dispose();
        }
    }
}
