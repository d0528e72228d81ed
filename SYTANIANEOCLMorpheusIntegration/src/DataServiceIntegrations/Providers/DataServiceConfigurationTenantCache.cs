/*
 * Keeps this integration's data-agent and data-source definitions in a data service cached per
 * tenant. If they are missing, it imports them on the first miss. It also caches the identity
 * provider's tenant list once for all tenants. GetConfigurationAsync and GetTenantsAsync both go
 * through the base class's locked GetOrCreateAsync with a ten-minute absolute expiry, so
 * SynchronizeMetadataAsync and LoadTenantsAsync run only when the entry is absent.
 * ResetConfiguration and ResetTenants remove the entries, which forces a reload on the next read.
 * HasTenantAccessAsync answers from the cached tenant list. The configuration is stored at the
 * Shared level, so it needs a tenant resolved when the instance is constructed.
 */
using ALTEVO.Core.Identity.Options;
using ALTEVO.Core.Multitenancy;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.DataService.Contracts;
using ALTEVO.DataService.Edge.Client;
using ALTEVO.IdentityProvider.Connector;
using ALTEVO.IdentityProvider.Contracts.Tenant;
using SYTANIA.NEO.CL.Morpheus.Core.Clients;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Clients;
using Microsoft.Extensions.Caching.Memory;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Providers;

public class DataServiceConfigurationTenantCache<TOptions> : TenantAwareMemoryCacheBase, IDataServiceConfigurationTenantCache
    where TOptions : class, IDataServiceIntegrationOptions
{
    /// <summary>
    /// Item keys only; the base class adds the type and scope prefix. For example, with tenant t1
    /// the configuration key becomes "DataServiceConfigurationTenantCache`1-t1_DsConfig".
    /// </summary>
    private readonly string _dsConfigKey = "DsConfig";
    private readonly string _dsTenantsKey = "DsTenants";

    public DataServiceConfigurationTenantCache(
        ILogger<DataServiceConfigurationTenantCache<TOptions>> logger,
        IMemoryCache cache,
        ITenantContext tenantContext,
        ICustomDataServiceClient dsClient,
        IDataServiceEdgeClient dsEdgeClient,
        IServiceClientHelper<IIdentityProviderClient> identityProviderClient,
        ISpaceOwnerClient spaceOwnerClient,
        IOptions<TOptions> dsQueryOptions,
        IOptions<SsoAuthOptions> ssoAuthOptions) : base(logger, cache, tenantContext)
    {
        DsClient = dsClient;
        DsEdgeClient = dsEdgeClient;
        IdentityProviderClient = identityProviderClient;
        SpaceOwnerClient = spaceOwnerClient;
        // Both options wrappers are required, and a null one fails at construction. The client
        // dependencies are stored without checks.
        IntegrationOptions = dsQueryOptions?.Value ?? throw new ArgumentNullException(nameof(dsQueryOptions));
        SsoAuthOptions = ssoAuthOptions?.Value ?? throw new ArgumentNullException(nameof(ssoAuthOptions));
    }

    private ICustomDataServiceClient DsClient { get; }
    private IDataServiceEdgeClient DsEdgeClient { get; }
    private IServiceClientHelper<IIdentityProviderClient> IdentityProviderClient { get; }
    private ISpaceOwnerClient SpaceOwnerClient { get; }

    public IDataServiceIntegrationOptions IntegrationOptions { get; }

    private SsoAuthOptions SsoAuthOptions { get; }

    /// <summary>
    /// Finds the agent, then its data source, importing whichever is missing, and returns changed =
    /// true if anything was imported. GetConfigurationAsync discards that flag and keeps only the
    /// two definitions.
    /// </summary>
    private async Task<(bool, DataAgentDefinition, DataSourceDefinition)> SynchronizeMetadataAsync(CancellationToken ct = default)
    {
        var agentCode = IntegrationOptions.AgentCode;

        var changed = false;

        // Agent
        var dataAgent = await DsClient.GetDataAgentByCodeAsync(agentCode, includeMetadata: true, ct: ct);
        if (dataAgent == null)
        {
            // Fallback lookup by configured id finds an agent whose code differs from AgentCode;
            // only when both lookups fail is a new agent imported.
            dataAgent = await DsClient.GetDataAgentAsync(IntegrationOptions.DataAgentId, includeMetadata: true, ct: ct);
            if (dataAgent == null)
            {
                Logger.LogInformation("Import data-agent definition '{DataAgentId}' ({Code}).", IntegrationOptions.DataAgentId, agentCode);

                var daInst = new DataAgentDefinitionImport
                {
                    Code = agentCode,
                    Id = IntegrationOptions.DataAgentId,
                    Description = string.Concat(agentCode, " multi-tenant service"),
                    Enabled = true
                };

                await DsClient.ImportDataAgentAsync(daInst, ct);

                // Re-reads the agent so the returned definition is the stored one; this read does
                // not pass includeMetadata: true.
                dataAgent = await DsClient.GetDataAgentAsync(daInst.Id, ct: ct);

                changed = true;
            }
        }

        // Limit int.MaxValue asks for every record in a single page. The same filter is reused for
        // sources and transformations.
        var pagingFilter = new ALTEVO.Core.Paging.Contracts.Filters.PagingFilter { Limit = int.MaxValue };

        // Source
        var dataSources = await DsClient.GetDataSourcesAsync(pagingFilter, dataAgent.Id.ToString(), ct);

        DataSourceDefinition dataSource;

        // An agent with exactly one source uses it whatever its id. Otherwise the configured
        // DataSourceId is searched. With zero sources, or with two that don't match, a new source
        // is imported.
        if (dataSources.Count == 1)
        {
            dataSource = dataSources.First();
        }
        else
        {
            dataSource = dataSources.FirstOrDefault(x => x.Id == IntegrationOptions.DataSourceId);

            if (dataSource == null)
            {
                Logger.LogInformation("Import data-source definition '{DataSourceId}' ({DataAgentCode}).", IntegrationOptions.DataSourceId, dataAgent.Code);

                var dsInst = new DataSourceDefinitionImport
                {
                    Id = IntegrationOptions.DataSourceId,
                    AgentId = dataAgent.Id,
                    Name = dataAgent.Code,
                    Description = dataAgent.Description,
                    Enabled = true
                };

                await DsClient.ImportDataSourceAsync(dsInst, ct);

                // Default source integration settings
                var integrationSettings = new SourceIntegrationSettings
                {
                    ApplicationCode = IntegrationOptions.ApplicationCode,
                    ClientId = SsoAuthOptions.ClientId,
                    UseIntegrationProfile = false
                };
                // Default integration settings are written only for a newly imported source; an
                // existing source keeps whatever settings it has.
                await DsClient.SetIntegrationSettingsAsync(IntegrationOptions.DataSourceId, integrationSettings, ct);

                dataSource = await DsClient.GetDataSourceAsync(dsInst.Id, ct: ct);

                changed = true;
            }
        }

        // Transformations
        var dataTransformations = await DsClient.GetDataTransformationsAsync(pagingFilter, dataSource.Id.ToString(), ct);

        // Reload source with transformations.
        dataSource.Mappings = dataSource.Mappings?.Concat(dataTransformations.SelectMany(x => x.Mappings)).ToArray();

        // By now the source's Mappings also hold every transformation's mappings. If Mappings was
        // null it stays null and the transformation mappings are not added.
        Logger.LogInformation("Initialized data-agent '{DataAgentId}' and data-source '{DataSourceId}'.", dataAgent.Id, dataSource.Id);

        return (changed, dataAgent, dataSource);
    }

    public async Task<(DataAgentDefinition dataAgent, DataSourceDefinition dataSource)> GetConfigurationAsync(CancellationToken ct = default)
    {
        // At the Shared level each tenant gets its own entry. The factory captures the token of
        // the caller that triggered the load.
        return await GetOrCreateAsync(_dsConfigKey, DataAccessLevel.Shared, async entry =>
        {
            // Absolute expiry: ten minutes after loading, the next call reruns the full
            // synchronization, imports included.
            entry.SetAbsoluteExpiration(TimeSpan.FromMinutes(10));

            var (_, dataAgent, dataSource) = await SynchronizeMetadataAsync(ct);

            return (dataAgent, dataSource);
        });
    }

    public void ResetConfiguration()
    {
        RemoveItem(_dsConfigKey, DataAccessLevel.Shared);
    }

    public async Task<IDictionary<string, TenantModel2>> GetTenantsAsync(CancellationToken ct = default)
    {
        // At the Master level one tenant list serves every tenant, and no tenant context is
        // required.
        return await GetOrCreateAsync(_dsTenantsKey, DataAccessLevel.Master, async entry =>
        {
            entry.SetAbsoluteExpiration(TimeSpan.FromMinutes(10));

            return await LoadTenantsAsync(ct);
        });
    }

    public async Task<bool> HasTenantAccessAsync(string tenantId, CancellationToken ct = default)
    {
        var result = false;

        var tenants = await GetTenantsAsync();

        // Compares each cached tenant's Id with ordinal, case-sensitive string equality, so a null
        // or differently cased tenantId gives false.
        if (tenants.Values.Any(x => x.Id.Equals(tenantId)))
        {
            result = true;
        }

        return result;
    }

    public void ResetTenants()
    {
        RemoveItem(_dsTenantsKey, DataAccessLevel.Master);
    }

    /// <summary>
    /// Resolves the space owner's tenant id, then lists tenants from the identity provider under a
    /// service identity for that tenant. Returns them keyed by Id.
    /// </summary>
    private async Task<IDictionary<string, TenantModel2>> LoadTenantsAsync(CancellationToken ct = default)
    {
        var filter = new ALTEVO.Core.Paging.Contracts.Filters.PagingFilter { Limit = int.MaxValue };

        ALTEVO.Core.Paging.Contracts.CollectionResult<TenantModel2> tenantsResult;

        try
        {
            var tenantId = await SpaceOwnerClient.GetTenantIdAsync(ct);

            tenantsResult = await IdentityProviderClient.RunWithServiceIdentityAsync(
                () => IdentityProviderClient.Client.Tenants.GetTenantsAsync(filter, ct), tenantId, null, null, ct);
        }
        catch (Exception ex)
        {
            // Any failure is logged and passed on, so no tenant list is cached for it.
            Logger.LogError(ex, "Failed to load tenants.");
            throw;
        }

        Logger.LogInformation($"Initialized tenants ({tenantsResult.Items.Count})");

        // Keys are compared ordinally. Two tenants with the same Id make ToDictionary throw
        // ArgumentException, which the base GetOrCreateAsync logs and rethrows, so no list is
        // cached.
        return tenantsResult.Items.ToDictionary(x => x.Id, StringComparer.Ordinal);
    }
}
