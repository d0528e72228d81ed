using SYTANIA.NEO.CL.Morpheus.Core.Extensions;
using SYTANIA.NEO.CL.Morpheus.Core.Clients;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Identity;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Providers;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Hosting;
using Microsoft.Extensions.Logging;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.BackgroundServices;

/// <summary>
/// Data service configuration service.
/// </summary>
public class DataServiceConfigurationService : BackgroundService, IServiceClient
{
    /// <summary>
    /// Initializes a new instance of the <see cref="DataServiceConfigurationService"/> class.
    /// </summary>
    /// <param name="logger">Logger.</param>
    /// <param name="serviceProvider">Service provider.</param>
    /// <param name="spaceOwnerClient">SpaceOwner client.</param>
    /// <param name="apiClientHelper">API client helper.</param>
    public DataServiceConfigurationService(ILogger<DataServiceConfigurationService> logger,
        IServiceProvider serviceProvider, 
        ISpaceOwnerClient spaceOwnerClient, 
        IApiClientHelper apiClientHelper)
    {
        Logger = logger;    
        ServiceProvider = serviceProvider;   
        SpaceOwnerClient = spaceOwnerClient; 
        ApiClientHelper = apiClientHelper;
    }

    /// <summary>
    /// Gets logger.
    /// </summary>
    protected ILogger Logger { get; }
    
    /// <summary>
    /// Gets service provider.
    /// </summary>
    public IServiceProvider ServiceProvider { get; }
    
    /// <summary>
    /// Gets SpaceOwner client.
    /// </summary>
    protected ISpaceOwnerClient SpaceOwnerClient { get; }
    
    /// <summary>
    /// Gets API client helper.
    /// </summary>
    protected IApiClientHelper ApiClientHelper { get; }

    /// <inheritdoc />
    protected override async Task ExecuteAsync(CancellationToken ct)
    {
        // The tenant id is resolved first because the scoped run below needs it to build its
        // runtime context.
        var tenantId = await SpaceOwnerClient.GetTenantIdAsync(ct);
        
        // Runs once per service start under a fresh correlation id; the stopping token is passed
        // through so shutdown cancels the work.
        await (this as IServiceClient).RunAsService(async (IRuntimeContextScope scope, CancellationToken m) =>
        {
            var dataServiceConfigurationTenantCache = scope.ScopeProvider.GetRequiredService<IDataServiceConfigurationTenantCache>();
            var dataServiceMetadataExchangeProvider = scope.ScopeProvider.GetRequiredService<IDataServiceMetadataExchangeProvider>();
            
            // The configuration must be loaded first: the next step reads the data source id from
            // the options it fills.
            await dataServiceConfigurationTenantCache.GetConfigurationAsync(m);
            // Transformations are synchronized against the tenant's data source id in string form.
            await dataServiceMetadataExchangeProvider
                .SynchronizeDataTransformationsAsync(dataServiceConfigurationTenantCache.IntegrationOptions.DataSourceId.ToString(), m);
            
        }, tenantId, Guid.NewGuid().ToString(), ct);
    }
}
