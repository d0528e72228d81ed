// Example: the Morpheus service host does its part and prints what comes back.
//   dotnet run --project examples/MorpheusExample
// It starts the MongoDB, ALTEVO services and DataService stand-ins on 127.0.0.1, builds the host
// (MorpheusHost.cs), and calls the facades: code-list lookups, formatted sequence numbers, the
// data-service sync of a document, and the integration job queue.
using ALTEVO.Core.Localization;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.DataService.Contracts.Primitives;
using ALTEVO.DataService.Events;
using Microsoft.Extensions.DependencyInjection;
using SYTANIA.IntegratorESSL.Contracts.Enums;
using SYTANIA.IntegratorESSL.Contracts.Enums.Native;
using SYTANIA.NEO.CL.Morpheus.Core.Entities;
using SYTANIA.NEO.CL.Morpheus.Core.Facades;
using SYTANIA.NEO.CL.Morpheus.Core.Models;
using SYTANIA.NEO.CL.Morpheus.Core.Repositories;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceDataModels.DocumentManagementSystem;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Clients;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Facades;
using SYTANIA.NEO.CL.Morpheus.Integration.Entities;
using SYTANIA.NEO.CL.Morpheus.Integration.Facades;
using SYTANIA.NEO.CL.Morpheus.Integration.Services;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Facades;
using ALTEVO.Core.Identity;

namespace MorpheusExample;

public static class Program
{
    public static async Task Main(string[] args)
    {
        // Disposal at the end of Main stops the app and all servers the host started.
        await using var host = await MorpheusHost.StartAsync(args);
        Console.WriteLine($"Morpheus host on {host.App.Urls.First()}");

        // Code lists: the host's seed, then the lookup facade.
        int type = (int)LookupTypeEnum.DataBufferState;
        // Each AsOwnerAsync call runs in its own scope as the owner's tenant; returning true only
        // satisfies its generic result.
        await host.AsOwnerAsync(async sp =>
        {
            // The current runtime user is passed to each LookupEntity created below.
            var user = sp.GetRequiredService<IRuntimeContext>().Security.User;
            var repository = sp.GetRequiredService<ILookupEntityRepository>();
            long order = 0;
            // order++ hands out 0, 1 and 2 in this sequence; the Czech name is the lowercased
            // code, the English name the code itself.
            foreach (var code in new[] { DataBufferStateLookup.CREATED_CODE, DataBufferStateLookup.IN_PROGRESS_CODE, DataBufferStateLookup.CLOSED_CODE })
                await repository.AddAsync(new LookupEntity(Guid.NewGuid().ToString(), user, code, type)
                {
                    Order = order++, IsActive = true, Name = new LocalizedValue<string>(("cs-CZ", code.ToLowerInvariant()), ("en-US", code))
                });
            return true;
        });
        // A separate scope reads the seeded entries back through the facade instead of the
        // repository.
        await host.AsOwnerAsync(async sp =>
        {
            var lookups = sp.GetRequiredService<ILookupFacade>();
            var all = await lookups.GetAllLookupsByTypeAsync(type, null, false);
            Console.WriteLine($"Lookups of {LookupTypeEnum.DataBufferState}: {string.Join(", ", all.Items.Select(l => l.Code))}");
            var one = await lookups.GetLookupAsync(type, DataBufferStateLookup.CLOSED_CODE);
            Console.WriteLine($"Lookup {one.Code}: {one.Name.Translate("cs-CZ", null, null)}");
            // Only the first four types are printed.
            Console.WriteLine($"Lookup types: {string.Join(", ", (await lookups.GetAllLookupTypesAsync()).Items.Take(4))} ...");
            return true;
        });

        // Sequence numbers with their masks.
        await host.AsOwnerAsync(async sp =>
        {
            var numbers = sp.GetRequiredService<ISequenceNumberFacade>();
            // Initializes the counter for application DMS, agenda AG1, no sub-agenda and the given
            // year string, with the mask shown.
            await numbers.InitializeSequenceNumberAsync("DMS", "AG1", null, "2026", 41, "{app}/{agenda}/{sequence:DDDD}/{year}");
            // Same key as the initialization and no mask argument.
            Console.WriteLine($"Next number: {await numbers.GetNextSequenceNumberAsync("DMS", "AG1", null, "2026")}");
            // A key not initialized above, with sub-agenda X and its own mask passed in the call.
            Console.WriteLine($"Next number: {await numbers.GetNextSequenceNumberAsync("DMS", "AG2", "X", "2026", "{org}-{subAgenda}-{sequence:DDDDDD}")}");
            Console.WriteLine($"Mask '{{app}}-{{sequence:DD}}' valid: {await numbers.ValidationMaskAsync("{app}-{sequence:DD}")}");
            return true;
        });

        // Data-service sync: send a document through the edge, take the data service's event.
        var referenceId = Guid.NewGuid();
        await host.AsOwnerAsync(async sp =>
        {
            var dataService = sp.GetRequiredService<IDataServiceFacade>();
            // Printed before and after the setup and reset below, so the two lines show what they
            // changed.
            Console.WriteLine($"Data-service configuration: {System.Text.Json.JsonSerializer.Serialize(await dataService.GetDataServiceConfigurationAsync())}");
            var client = sp.GetRequiredService<IIntegrationDocumentClient>();
            // The referenceId set here is the record id of the event published after this scope,
            // which links the sent document to the one DocumentFacade stores.
            var (queueItemId, operationId) = await client.SendDocumentsAsync(new List<DocumentSource>
            {
                new() { Id = "DOC-1", OrganizationCode = MorpheusHost.OrganizationCode, ReferenceId = referenceId.ToString(), Metadata = "smlouva", Version = 1.1m,
                        Name = new LocalizedValue<string>(("cs-CZ", "Smlouva o dílo")) }
            });
            Console.WriteLine($"Document sent: queue item {queueItemId}, operation {operationId}");
            // Waits until the connector reports the queue item's transformation finished.
            var status = await client.DataServiceIntegrationConnector.WaitForDataTransformationFinish(queueItemId);
            Console.WriteLine($"Queue item status: {status.Status}");
            var inputQueue = await dataService.GetInputQueueStatusAsync(MorpheusHost.TenantId, new PagingFilter { Limit = 10 });
            Console.WriteLine($"Input queue: {string.Join(", ", inputQueue.Select(q => $"{q.QueueItemId} {q.Status} ({q.ItemCount})"))}");
            Console.WriteLine($"Transformations changed: {await dataService.SetupDataTransformationsAsync()}");
            // Reset after the setup so the next read fetches the configuration again instead of a
            // stored copy.
            dataService.ResetDataServiceConfigurationCache();
            Console.WriteLine($"Data-service configuration: {System.Text.Json.JsonSerializer.Serialize(await dataService.GetDataServiceConfigurationAsync())}");
            return true;
        });
        // Published outside AsOwnerAsync because PublishAsync attaches its own identity; the data
        // model id is the one DocumentQueryResult names and the data source the configured one.
        await host.PublishAsync(new DataRecordCreatedEvent { DataSourceId = MorpheusHost.DataSourceId, DataModelId = DocumentQueryResult.DataIntegrationModelId, DataRecordId = referenceId });
        // Polls at most 100 times at 100 ms, about 10 seconds, stopping as soon as the record id
        // appears.
        for (int i = 0; i < 100 && !DocumentFacade.Documents.ContainsKey(referenceId); i++) await Task.Delay(100);
        // A timeout only prints that the document was not taken; nothing throws.
        Console.WriteLine(DocumentFacade.Documents.TryGetValue(referenceId, out var doc)
            ? $"Document taken by the host: {doc.ExternalId} '{doc.Name?.Translate("cs-CZ", null, null)}' version {doc.Version}"
            : "Document not taken");
        await host.AsOwnerAsync(async sp =>
        {
            // First ten operation log entries of the tenant at Information severity.
            var log = await sp.GetRequiredService<IDataServiceFacade>().GetOperationLogAsync(MorpheusHost.TenantId, new PagingFilter { Limit = 10 }, null, StatusSeverity.Information, null, null);
            Console.WriteLine($"Operating log: {string.Join(" | ", log.Select(e => e.Message))}");
            return true;
        });

        // The job queue: enqueue two jobs, let the background service run one, skip the other.
        var (runId, skipId) = await host.AsOwnerAsync(async sp =>
        {
            var user = sp.GetRequiredService<IRuntimeContext>().Security.User;
            var service = sp.GetRequiredService<IIntegrationProcessService>();
            // The Type is nameof(JobFacade.CountWordsAsync), which names the facade method that
            // runs the job, and ContractorInfo carries the owner's tenant and organization.
            IntegrationProcessQueue Job(string text) => new(Guid.NewGuid().ToString(), user)
            {
                Type = nameof(JobFacade.CountWordsAsync), Data = new WordCountJob { Text = text },
                ContractorInfo = new IntegrationContractorInfo { TenantId = MorpheusHost.TenantId, OrganizationId = MorpheusHost.OrganizationId, OrganizationCode = MorpheusHost.OrganizationCode, Source = "Example" }
            };
            var run = await service.TryAddIntegrationProcessAsync(Job("jedna dva tri"));
            var skip = await service.TryAddIntegrationProcessAsync(Job("tohle se preskoci"));
            var queue = sp.GetRequiredService<IIntegrationQueueFacade>();
            Console.WriteLine($"Job {skip.Id} skipped: {await queue.SkipIntegrationProcessQueueByIdAsync(MorpheusHost.TenantId, skip.Id)}");
            return (run.Id, skip.Id);
        });
        // Waits up to 300 times 100 ms, about 30 seconds, for the word count to appear.
        for (int i = 0; i < 300 && !JobFacade.Counts.ContainsKey("jedna dva tri"); i++) await Task.Delay(100);
        // Counts is written inside CountWordsAsync before its result returns, so this extra pause
        // lets the queue record the finished run before it is listed.
        await Task.Delay(500);
        await host.AsOwnerAsync(async sp =>
        {
            var queue = sp.GetRequiredService<IIntegrationQueueFacade>();
            // Sorted by CreatedOn ascending, so the run job is listed before the skipped one.
            var jobs = await queue.GetAllIntegrationProcessQueuesAsync(MorpheusHost.TenantId, new(), new PagingFilter { Limit = 10 }, new SortingModel { SortBy = "CreatedOn", Direction = "asc" });
            foreach (var job in jobs.Items)
                Console.WriteLine($"Job {job.Id}: {job.Type} result {job.IntegrationExecutionResultStatus}, finished {job.FinishedOn:u}, runs {job.NumberRepetitions}");
            // -1 means the job never ran; "jedna dva tri" gives 3.
            Console.WriteLine($"Words counted: {(JobFacade.Counts.TryGetValue("jedna dva tri", out var n) ? n : -1)}");
            return true;
        });
    }
}
