/*
 * Exposes administrative operations for one data-service integration. It returns a display summary
 * of the cached agent and source configuration, starts data-transformation setup, clears the
 * configuration cache, and reads paged input-queue statuses and operating logs. Configuration and
 * setup go through the injected tenant cache and connector in the caller's context. The status and
 * log reads instead resolve a connector inside a scope opened by RunAsService for a target tenant,
 * which carries the current trace id.
 */
using ALTEVO.Core.Identity;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.DataService.Contracts;
using ALTEVO.DataService.Contracts.Filters;
using ALTEVO.DataService.Contracts.Primitives;
using ALTEVO.DataService.Edge.Contracts;
using SYTANIA.NEO.CL.Morpheus.Core.Extensions;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Connectors;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Models;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Providers;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Facades
{
	public class DataServiceFacade<TOptions> : IDataServiceFacade
		where TOptions : class, IDataServiceIntegrationOptions
	{
		public ILogger<SYTANIA.NEO.CL.Morpheus.Core.Facades.BaseFacade> Logger { get; }

		public IDataServiceIntegrationOptions IntegrationOptions { get; }

		public IDataServiceConfigurationTenantCache DataServiceConfigurationTenantCache { get; }

		public IDataServiceIntegrationConnector DataServiceIntegrationConnector { get; }

		protected IServiceProvider ServiceProvider { get; }

		public IRuntimeContext RuntimeContext { get; }

		public DataServiceFacade(
			ILogger<SYTANIA.NEO.CL.Morpheus.Core.Facades.BaseFacade> logger,
			IOptions<TOptions> queryOptions,
			IDataServiceConfigurationTenantCache dataServiceConfigurationTenantCache,
			IDataServiceIntegrationConnector dataServiceIntegrationConnector,
			IServiceProvider serviceProvider,
			IRuntimeContext runtimeContext)
		{
			this.Logger = logger;
			// TOptions is constrained to the interface, so the cast only yields null when the
			// IOptions or its Value is null; both cases throw ArgumentNullException.
			IDataServiceIntegrationOptions integrationOptions = (queryOptions != null ? queryOptions.Value : null) as IDataServiceIntegrationOptions;
			if (integrationOptions == null)
			{
				throw new ArgumentNullException("queryOptions");
			}

			this.IntegrationOptions = integrationOptions;
			this.DataServiceConfigurationTenantCache = dataServiceConfigurationTenantCache;
			this.DataServiceIntegrationConnector = dataServiceIntegrationConnector;
			this.ServiceProvider = serviceProvider;
			this.RuntimeContext = runtimeContext;
		}

		public async Task<object> GetDataServiceConfigurationAsync(CancellationToken ct = default(CancellationToken))
		{
			(DataAgentDefinition DataAgent, DataSourceDefinition DataSource) configuration = await this.DataServiceConfigurationTenantCache.GetConfigurationAsync();
			// Flags are joined with ", " after empty strings are dropped. For example, an enabled
			// agent that is not deleted gives "enabled", and a deleted one gives "enabled,
			// deleted". Null Mappings or ConsumerSettings become empty arrays.
			return (new
			{
				Agent = new
				{
					DataAgent = $"'{configuration.DataAgent.Id}' ({configuration.DataAgent.Code})",
					DataAgentFlags = string.Join(", ",
						new[] {
							configuration.DataAgent.Enabled ? "enabled" : "disabled",
							configuration.DataAgent.Deleted ? "deleted" : "",
						}.Where(x => !string.IsNullOrEmpty(x))
					),
				},

				Integration = new
				{
					DataIntegrationInfo = $"'{configuration.DataSource.Id}' ({configuration.DataSource.Name})",
					DataIntegrationFlags = string.Join(", ",
						new[] {
							configuration.DataSource.Enabled ? "enabled" : "disabled" }
						.Where(x => !string.IsNullOrEmpty(x))
					),

					DataIntegrationModelsIds = (configuration.DataSource.Mappings ?? Array.Empty<SourceEntityMapping>()).Select(x => x.ModelId).ToArray(),
					ModelSettings = configuration.DataSource.ConsumerSettings ?? Array.Empty<SourceConsumedModelSettings>(),
				},
			});
		}

		public Task<bool> SetupDataTransformationsAsync(CancellationToken ct = default(CancellationToken))
		{
			// Delegates to the connector for the data source id from the options and returns its
			// task without awaiting it.
			return this.DataServiceIntegrationConnector.SetupDataTransformationsAsync(this.IntegrationOptions.DataSourceId);
		}

		public void ResetDataServiceConfigurationCache()
		{
			// Delegates to the cache's ResetConfiguration; the facade itself keeps no copy of the
			// configuration.
			this.DataServiceConfigurationTenantCache.ResetConfiguration();
		}

		public async Task<IList<EdgeEnqueueDataStatusSummary>> GetInputQueueStatusAsync(string tenantId, PagingFilter pagingFilter, CancellationToken ct = default(CancellationToken))
		{
			// (reason: intencionally we want send this request under the elevated roles and not Agent user roles/permissions)
			IList<EdgeEnqueueDataStatusSummary> result = await ServiceProvider.RunAsService(async (scope, ct) =>
			{
				// The connector is taken from the scope so that it is built inside the service
				// context set up for tenantId; the injected connector belongs to the caller's
				// scope.
				IDataServiceIntegrationConnector dataServiceIntegrationConnector = scope.ScopeProvider.GetRequiredService<IDataServiceIntegrationConnector>();
				// Only the paging filter is passed; the tenant comes from the scope that
				// RunAsService opened.
				return await dataServiceIntegrationConnector.GetStatusesAsync(pagingFilter);
			}, targetTenantId: tenantId, traceId: RuntimeContext.Trace.TraceId, ct);
			return result;
		}

		public async Task<IList<OperatingLogModel>> GetOperationLogAsync(string tenantId,
			PagingFilter pagingFilter, OperationScope? operationScope, StatusSeverity statusSeverity,
			Guid? operationId, DateTime? createdFrom,
			CancellationToken ct = default(CancellationToken))
		{
			// (reason: intencionally we want send this request under the elevated roles and not Agent user roles/permissions)

			Guid dataSourceId = this.DataServiceConfigurationTenantCache.IntegrationOptions.DataSourceId;
			// NOTE: intentionaly IncludeSystemLevel = true
			OperatingLogFilter customFilter = new()
			{
				SourceId = dataSourceId,
				OperationId = operationId,
				OperationScope = operationScope,
				SeverityLevel = statusSeverity,
				IncludeSystemLevel = true,
				CreatedFrom = createdFrom
			};

			// The filter always limits logs to the configured data source and includes
			// system-level entries. A null operationId, operationScope or createdFrom is passed
			// into the filter unchanged.
			IList<OperatingLogModel> result = await ServiceProvider.RunAsService(async (scope, ct) =>
			{
				IDataServiceIntegrationConnector dataServiceIntegrationConnector = scope.ScopeProvider.GetRequiredService<IDataServiceIntegrationConnector>();
				// The token passed here is the one RunAsService hands to the delegate, so
				// cancellation reaches the log query.
				return await dataServiceIntegrationConnector.GetLogsAsync(customFilter, pagingFilter, ct);
			}, targetTenantId: tenantId, traceId: RuntimeContext.Trace.TraceId, ct);
			// The list is returned exactly as the connector produced it, with no extra filtering
			// or paging here.
			return result;
		}
	}
}
