/*
 * Declares a cache of the data agent and data source configuration and of tenants keyed by string,
 * with a separate reset method for each, so either can be cleared without the other.
 */
using ALTEVO.DataService.Contracts;
using ALTEVO.IdentityProvider.Contracts.Tenant;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Providers;

public interface IDataServiceConfigurationTenantCache
{
    IDataServiceIntegrationOptions IntegrationOptions { get; }
    
    /// <summary>
    /// Returns both definitions together as a named tuple.
    /// </summary>
    Task<(DataAgentDefinition dataAgent, DataSourceDefinition dataSource)> GetConfigurationAsync(CancellationToken ct = default);

    void ResetConfiguration();

    /// <summary>
    /// The dictionary itself may be null.
    /// </summary>
    Task<IDictionary<string, TenantModel2>?> GetTenantsAsync(CancellationToken ct = default);

    Task<bool> HasTenantAccessAsync(string tenantId, CancellationToken ct = default);

    void ResetTenants();
}
