using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Models;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Consumers;

using ALTEVO.Core.Identity;
using ALTEVO.DataService.Contracts;
using ALTEVO.DataService.Contracts.Primitives;
using ALTEVO.DataService.Events;
using SYTANIA.NEO.CL.Morpheus.Core.Exceptions;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Clients;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Providers;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Services;
using Microsoft.Extensions.Logging;
using System;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;

/// <summary>
/// Base class with generic implementation for consuming data-records events.
/// </summary>
public abstract class BaseDataIntegrationDataRecordEventsConsumer
{
	protected ILogger Logger { get; }

	protected IRuntimeContext RuntimeContext { get; }

	protected IServiceProvider ServiceProvider { get; }

	protected IDataSynchronizationService DataSynchronizationService { get; }

	protected ICustomDataServiceClient DsClient { get; }

	/// <summary>
	/// Integration options cached provider .
	/// </summary>
	protected IDataServiceConfigurationTenantCache Cache { get; }

	protected BaseDataIntegrationDataRecordEventsConsumer(
		ILogger logger,
		IRuntimeContext runtimeContext,
		IServiceProvider serviceProvider,
		IDataSynchronizationService dataSynchronizationService,
		ICustomDataServiceClient dsClient,
		IDataServiceConfigurationTenantCache cache)
	{
		this.Logger = logger ?? throw new ArgumentNullException(nameof(logger));
		this.RuntimeContext = runtimeContext;
		this.ServiceProvider = serviceProvider;
		this.DataSynchronizationService = dataSynchronizationService;
		this.DsClient = dsClient;
		this.Cache = cache;
	}

	/// <summary>
	/// Throws unless the caller has a tenant context and that tenant is allowed by the cache; a
	/// thrown ArgumentException stops consumption of the record.
	/// </summary>
	public virtual async Task Validate(CancellationToken ct = default(CancellationToken))
	{
		if (!this.RuntimeContext.Security.HasTenantContext)
		{
			this.Logger.LogError($"Data Integration Caller: {this.RuntimeContext.Security.AccountId} has not Tenant context.");
			// The exception message is only the property name, so the error log above carries the
			// account id needed for diagnosis.
			throw new ArgumentException(nameof(this.RuntimeContext.Security.IsAuthenticated));
		}

		// NOTE: this is security restriction for source which is under static tenant flag scope,
		// but also mostly for the FIRST INIT of application - when tenant and source has not been synchronized yet.
		bool currentTenantHasAccess = await this.Cache.HasTenantAccessAsync(this.RuntimeContext.Security.TenantId, ct);
		if (!currentTenantHasAccess)
		{
			throw new ArgumentException(nameof(this.RuntimeContext.Security.TenantId));
		}
	}

	/// <summary>
	/// Returns IsConsumed false with default agent and source for models this integration does not
	/// subscribe to; callers must check the flag before using the definitions.
	/// </summary>
	protected async Task<(bool IsConsumed, DataAgentDefinition DataAgent, DataSourceDefinition DataSource)> ResolveConfigurationAsync(DataRecordEvent recordEvent, CancellationToken ct)
	{
		// A record without a source id cannot be matched to a configuration, so it is rejected
		// before any lookup.
		if (!recordEvent.DataSourceId.HasValue) throw new ArgumentNullException("recordEvent.DataSourceId");

		var modelId = recordEvent.DataModelId;
		// The subscription check runs before the configuration fetch, so ignored events never load
		// configuration.
		if (!this.Cache.IntegrationOptions.IsSubscribedModel(modelId))
		{
			this.Logger.LogDebug("EVENT IGNORED: AgentCode '" + this.Cache.IntegrationOptions.AgentCode +
				"' doesn't consume given data-event (CUSTOM RESOLVER - NOT-SUPPORTED MODEL).");
			// Don't throw exception - acknowledge: subscriber isn't captured by notification - continue waiting for other processing
			return (IsConsumed: false, default(DataAgentDefinition), default(DataSourceDefinition));
		}

		(DataAgentDefinition DataAgent, DataSourceDefinition DataSource) dsMetadata =
			await this.Cache.GetConfigurationAsync(ct);

		return (IsConsumed: true, dsMetadata.DataAgent, dsMetadata.DataSource);
	}

	/// <summary>
	/// In case of OperationID is NOT provided in data-event, assing new OperationId to DataRecordEvent
	/// <br/>
	/// (reason: under this id will be groped operation logs if available)
	/// </summary>
	/// <param name="recordEvent"></param>
	protected void InjectOperationIdIfNecessary(DataRecordEvent recordEvent)
	{
		// Only fills a missing id; an existing OperationId is kept so all log entries of one
		// operation group together.
		if (!recordEvent.OperationId.HasValue)
		{
			recordEvent.OperationId = Guid.NewGuid();
		}
	}

	/// <summary>
	/// Returning true marks the exception as temporary; the base treats every failure as permanent.
	/// </summary>
	protected virtual bool ResolveTemporaryFailure(Exception ex)
	{
		// NOTE: override this method if specific type of exception overcomes the temporary failure
		// when existence of model in DTS catalog lasts only a few moments (or seconds) and before
		// model no yet exists the DATA records may try to consume ASAP

		return false;
	}

	// NOTE: Not used log level information (reason: not sensitive information, only replication tree)
	protected OperatingLogModelCreate CreateSuccessInfoForOperatingLog<TEvent>(IList<string> details, DataAgentDefinition dataAgent, DataSourceDefinition dataSource, TEvent recordEvent) where TEvent : DataRecordEvent
	{
		// Falls back to a new OperationId if none was injected, which then will not group with
		// other entries of the same record.
		return new OperatingLogModelCreate()
		{
			OperationType = OperationType.Consume,
			OperationId = recordEvent.OperationId ?? Guid.NewGuid(),
			Severity = StatusSeverity.Information,
			SystemLevel = false,
			Message = $"Record was processed successfully by '{typeof(TEvent)}' message in DataAgent",
			Details = details,
			CustomFields = new[] {
				new System.Collections.Generic.KeyValuePair<string, object>("Event.DataSourceId", recordEvent.DataSourceId),
				new System.Collections.Generic.KeyValuePair<string, object>("Event.DataModelId", recordEvent.DataModelId),
				new System.Collections.Generic.KeyValuePair<string, object>("Event.DataRecordId", recordEvent.DataRecordId)
			},
			AgentId = dataAgent.Id,
			SourceId = dataSource.Id,
			Source = dataAgent.Code
		};
	}

	//// NOTE: Not used log level information (reason: not sensitive information, only replication tree)
	protected OperatingLogModelCreate CreateErrorInfoForOperatingLog<TEvent>(Exception ex, DataAgentDefinition dataAgent, DataSourceDefinition dataSource, TEvent recordEvent) where TEvent : DataRecordEvent
	{
		// Details holds only the exception type and message, never the stack trace; dataAgent and
		// dataSource must be non-null, so this cannot be used for ignored events.
		return new OperatingLogModelCreate()
		{
			OperationType = OperationType.Consume,
			OperationId = recordEvent.OperationId ?? Guid.NewGuid(),
			Severity = StatusSeverity.Error,
			SystemLevel = false,
			Message = $"ERROR when consuming record by '{typeof(TEvent)}' message in DataAgent",
			Details = new[] { $"{ex.GetType()}: {ex.Message}" },
			CustomFields = new[] {
				new System.Collections.Generic.KeyValuePair<string, object>("Event.DataSourceId", recordEvent.DataSourceId),
				new System.Collections.Generic.KeyValuePair<string, object>("Event.DataModelId", recordEvent.DataModelId),
				new System.Collections.Generic.KeyValuePair<string, object>("Event.DataRecordId", recordEvent.DataRecordId)
			},
			AgentId = dataAgent.Id,
			SourceId = dataSource.Id,
			Source = dataAgent.Code
		};
	}
}
