// The host's own parts the Morpheus integration plugs in: the document facade and client of the
// data-service sync, and the job facade of the integration queue.
using ALTEVO.Core.Localization;
using Microsoft.Extensions.Options;
using SYTANIA.NEO.CL.Morpheus.Integration;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceDataModels.DocumentManagementSystem;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Clients;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Connectors;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Facades;
using SYTANIA.NEO.CL.Morpheus.Integration.Entities;
using SYTANIA.NEO.CL.Morpheus.Integration.Interfaces;

namespace MorpheusExample;

/// <summary>
/// Hands the integration its options and connector: HostOptions implements
/// IDataServiceIntegrationOptions, and options.Value is read once when the client is built.
/// </summary>
public class DocumentClient(IOptions<HostOptions> options, IDataServiceIntegrationConnector connector) : IIntegrationDocumentClient
{
    public IDataServiceIntegrationOptions Options { get; } = options.Value;
    public IDataServiceIntegrationConnector DataServiceIntegrationConnector { get; } = connector;
}

/// <summary>Keeps the documents the data service announces, by record id (the host's own store).</summary>
public class DocumentFacade(IIntegrationDocumentClient client) : IIntegrationDocumentFacade
{
    /// <summary>
    /// Static, so every facade instance and Program share one store; the bus side writes it while
    /// Program polls it by record id from another thread, which the concurrent dictionary allows.
    /// </summary>
    public static readonly System.Collections.Concurrent.ConcurrentDictionary<Guid, DocumentQueryResult> Documents = new();

    public async Task<(bool, IList<string>)> CreateDocumentAsync(Guid dataModelId, Guid dataRecordId, CancellationToken ct = default)
    {
        // A record the client cannot return throws KeyNotFoundException instead of storing null.
        var document = await client.GetDocumentAsync(dataRecordId, ct) ?? throw new KeyNotFoundException($"Document {dataRecordId}");
        // The indexer overwrites, so a repeated create or an update for the same id keeps the
        // latest fetched document.
        Documents[dataRecordId] = document;
        return (true, new List<string> { dataRecordId.ToString() });
    }

    /// <summary>
    /// An update re-fetches and overwrites exactly as a create does.
    /// </summary>
    public Task<(bool, IList<string>)> UpdateDocumentAsync(Guid dataModelId, Guid dataRecordId, CancellationToken ct = default)
        => CreateDocumentAsync(dataModelId, dataRecordId, ct);

    /// <summary>
    /// The flag is TryRemove's result, false for an id never stored; the list holds the id either
    /// way.
    /// </summary>
    public Task<(bool, IList<string>)> DeleteDocumentAsync(Guid dataModelId, Guid dataRecordId, CancellationToken ct = default)
        => Task.FromResult<(bool, IList<string>)>((Documents.TryRemove(dataRecordId, out _), new List<string> { dataRecordId.ToString() }));
}

/// <summary>Payload of a queued job.</summary>
public class WordCountJob
{
    public string Text { get; set; }
}

/// <summary>The jobs IntegrationBackgroundService runs: the method named by the job's Type.</summary>
public class JobFacade : IBaseIntegrationProcessFacade
{
    /// <summary>
    /// Word counts keyed by the job's text, shared with Program, which polls it to see that the job
    /// ran.
    /// </summary>
    public static readonly System.Collections.Concurrent.ConcurrentDictionary<string, int> Counts = new();

    public Task<IntegrationExecutionResult> CountWordsAsync(object data, string source, CancellationToken ct)
    {
        // Queued data must be a WordCountJob, the type MorpheusHost registers as queue payload;
        // any other type throws InvalidCastException here.
        var job = (WordCountJob)data;
        // Blank text is reported as an Error result rather than thrown, and nothing is written to
        // Counts.
        if (string.IsNullOrWhiteSpace(job.Text))
            return Task.FromResult(new IntegrationExecutionResult { Status = IntegrationExecutionStatus.Error, ErrorMessage = "Nothing to count" });
        // Splits on single spaces and drops empty pieces, so "jedna  dva tri" with a double space
        // still counts 3; tabs are not separators.
        Counts[job.Text] = job.Text.Split(' ', StringSplitOptions.RemoveEmptyEntries).Length;
        return Task.FromResult(IntegrationExecutionResult.Success);
    }
}

/// <summary>Sets the tenant of a consumed message's scope from the identity it carries (after UseIdentity).</summary>
public class TenantConsumeFilter : MassTransit.IFilter<MassTransit.ConsumeContext>
{
    public void Probe(MassTransit.ProbeContext context) { }

    public async Task Send(MassTransit.ConsumeContext context, MassTransit.IPipe<MassTransit.ConsumeContext> next)
    {
        // The scope payload exists only when UseServiceScope ran earlier in the pipe; without it
        // the message passes on unchanged.
        if (context.TryGetPayload(out IServiceScope scope))
        {
            var security = scope.ServiceProvider.GetRequiredService<ALTEVO.Core.Identity.IRuntimeContext>().Security;
            // Without a tenant in the identity the holder is left as it is; otherwise the tenant
            // id fills both TenantInfo arguments.
            if (security.HasTenantContext)
                scope.ServiceProvider.GetRequiredService<ALTEVO.Core.Multitenancy.ITenantContextHolder>().TenantContext =
                    new ALTEVO.Core.Multitenancy.TenantContext { Tenant = new ALTEVO.Core.Multitenancy.TenantInfo(security.TenantId, security.TenantId) };
        }
        // Always forwards, so this filter only adds a tenant and never stops a message.
        await next.Send(context);
    }
}
