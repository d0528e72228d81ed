/*
 * Integration tests against one shared MorpheusHost. They cover lookup code lists and their
 * MongoDB aggregation stages, sequence numbers built through masks, documents sent to the data
 * service and returned through events, the operation log, and the background integration-process
 * queue. Most tests work inside Host.AsOwnerAsync and resolve facades, repositories and the
 * IDbContext from the service provider it passes in. Tests that depend on background work poll
 * with Until for a bounded time and then assert, so a timeout shows up as a failed assertion
 * instead of a hang. Each test seeds its own data under fresh GUIDs or its own lookup type
 * numbers, so the shared database can hold every test's data at once.
 */
using ALTEVO.Core.Identity;
using ALTEVO.Core.Localization;
using ALTEVO.Core.Persistence.MongoDb;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.DataService.Contracts.Primitives;
using ALTEVO.DataService.Events;
using Microsoft.Extensions.DependencyInjection;
using MongoDB.Bson;
using MongoDB.Bson.Serialization.Attributes;
using MongoDB.Driver;
using MorpheusExample;
using SYTANIA.NEO.CL.Morpheus.Core.Entities;
using SYTANIA.NEO.CL.Morpheus.Core.Extensions;
using SYTANIA.NEO.CL.Morpheus.Core.Facades;
using SYTANIA.NEO.CL.Morpheus.Core.Models;
using SYTANIA.NEO.CL.Morpheus.Core.MongoDb;
using SYTANIA.NEO.CL.Morpheus.Core.MongoDb.Models;
using SYTANIA.NEO.CL.Morpheus.Core.Repositories;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceDataModels.DocumentManagementSystem;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Clients;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Exceptions;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Facades;
using SYTANIA.NEO.CL.Morpheus.Integration.Entities;
using SYTANIA.NEO.CL.Morpheus.Integration.Facades;
using SYTANIA.NEO.CL.Morpheus.Integration.Models;
using SYTANIA.NEO.CL.Morpheus.Integration.Services;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Exceptions;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Facades;
using Xunit;

/// <summary>One Morpheus host for the whole run (its MongoDB class maps register once per process).</summary>
public sealed class HostFixture : IAsyncLifetime
{
    public MorpheusHost Host { get; private set; }
    /// <summary>
    /// As a collection fixture, InitializeAsync runs before the first test of the collection and
    /// DisposeAsync after the last.
    /// </summary>
    public async Task InitializeAsync() => Host = await MorpheusHost.StartAsync();
    public async Task DisposeAsync() => await Host.DisposeAsync();
}

/// <summary>A host's document holding two code-list values, and its summary with the joined lookups.</summary>
public record Folder(string Id, EmbeddedLookupEntity State, EmbeddedLookupEntity Kind);

/// <summary>
/// The aggregated document still carries _id, State and Kind from Folder; ignoring extra elements
/// lets it deserialize into this narrower shape.
/// </summary>
[BsonIgnoreExtraElements]
public class FolderSummary : IDataWithLookupModel
{
    /// <summary>
    /// Receives the joined lookup models, both from the default LookupEntities join and from the
    /// custom join that writes into this field by name.
    /// </summary>
    public LookupEntityLookupModel[] Matched { get; set; }
    public string StateCode { get; set; }
    public string StateName { get; set; }
    public string KindName { get; set; }
    public LookupEntityLookupModel[] States { get; set; }
}

/// <summary>
/// Tests in the "morpheus" collection share one HostFixture and do not run in parallel with each
/// other.
/// </summary>
[CollectionDefinition("morpheus")]
public class MorpheusCollection : ICollectionFixture<HostFixture> { }

[Collection("morpheus")]
public class MorpheusTests(HostFixture fixture)
{
    private MorpheusHost Host => fixture.Host;

    /// <summary>
    /// Polls done every 100 ms until it returns true or the given seconds pass; it never throws on
    /// timeout, so the caller's next assertions report the failure. With 20 seconds that is about
    /// 200 polls.
    /// </summary>
    private static async Task Until(Func<bool> done, int seconds)
    {
        for (var end = DateTime.UtcNow.AddSeconds(seconds); !done() && DateTime.UtcNow < end;) await Task.Delay(100);
    }

    [Fact]
    public async Task Lookups_of_a_type_come_by_code_prefix_and_a_missing_code_is_not_found()
    {
        var (all, prefixed) = await Host.AsOwnerAsync(async sp =>
        {
            var user = sp.GetRequiredService<IRuntimeContext>().Security.User;
            var repository = sp.GetRequiredService<ILookupEntityRepository>();
            // Three entries of type 77, with DOC_B inactive.
            foreach (var (code, active) in new[] { ("DOC_A", true), ("DOC_B", false), ("FILE", true) })
                await repository.AddAsync(new LookupEntity(Guid.NewGuid().ToString(), user, code, 77) { IsActive = active, Name = new LocalizedValue<string>(("en-US", code)) });
            var lookups = sp.GetRequiredService<ILookupFacade>();
            // Going by the expected codes, the first call (no prefix, true) leaves out the
            // inactive DOC_B. The second call (prefix "DOC", false) drops FILE by prefix and keeps
            // inactive entries.
            return (await lookups.GetAllLookupsByTypeAsync(77, null, true), await lookups.GetAllLookupsByTypeAsync(77, "DOC", false));
        });
        // Results are sorted because only the set of codes is checked, not the order.
        Assert.Equal(new[] { "DOC_A", "FILE" }, all.Items.Select(l => l.Code).OrderBy(c => c));
        Assert.Equal(new[] { "DOC_A", "DOC_B" }, prefixed.Items.Select(l => l.Code).OrderBy(c => c));
        // ThrowsAsync demands the exact type, so AsOwnerAsync must let the KeyNotFoundException
        // for a missing code surface unwrapped.
        await Assert.ThrowsAsync<KeyNotFoundException>(() => Host.AsOwnerAsync(sp => sp.GetRequiredService<ILookupFacade>().GetLookupAsync(77, "NONE")));
    }

    [Fact]
    public void A_lookup_entity_copies_into_a_lookup_entity()
    {
        Assert.Equal(3, new LookupEntity { Order = 3 }.DeepCopy().Order);
    }

    [Fact]
    public async Task Sequence_numbers_count_per_agenda_and_year_through_their_mask()
    {
        var numbers = await Host.AsOwnerAsync(async sp =>
        {
            var facade = sp.GetRequiredService<ISequenceNumberFacade>();
            // Initializes app T, agenda A1, year 2025 at 9, so the next two calls give 10 and 11,
            // and sequence:DDD pads them to 010 and 011. The 2026 call with its own mask starts a
            // separate counter at 1.
            await facade.InitializeSequenceNumberAsync("T", "A1", null, "2025", 9, "{app}/{agenda}/{sequence:DDD}/{year}");
            return new[]
            {
                await facade.GetNextSequenceNumberAsync("T", "A1", null, "2025"),
                await facade.GetNextSequenceNumberAsync("T", "A1", null, "2025"),
                await facade.GetNextSequenceNumberAsync("T", "A1", null, "2026", "{org}:{sequence}"),
            };
        });
        Assert.Equal(new[] { "T/A1/010/2025", "T/A1/011/2025", "Organiz:1" }, numbers);
    }

    [Fact]
    public async Task A_mask_with_an_unknown_key_is_refused()
    {
        // An unknown mask key and a malformed sequence format both fail with a MaskException
        // wrapped in another exception, hence ThrowsAnyAsync and the InnerException check.
        var validation = await Assert.ThrowsAnyAsync<Exception>(() => Host.AsOwnerAsync(sp => sp.GetRequiredService<ISequenceNumberFacade>().ValidationMaskAsync("{app}-{month}")));
        Assert.IsType<MaskException>(validation.InnerException);
        var generation = await Assert.ThrowsAnyAsync<Exception>(() => Host.AsOwnerAsync(sp => sp.GetRequiredService<ISequenceNumberFacade>().GetNextSequenceNumberAsync("T", "A9", null, "2025", "{sequence:DD:X}")));
        Assert.IsType<MaskException>(generation.InnerException);
    }

    [Fact]
    public async Task A_document_sent_to_the_data_service_comes_back_to_the_host_with_its_event()
    {
        var referenceId = Guid.NewGuid();
        var status = await Host.AsOwnerAsync(async sp =>
        {
            var client = sp.GetRequiredService<IIntegrationDocumentClient>();
            // Sends one document tagged with referenceId and waits for the data service to finish
            // transforming that queue item; the queue must then show it completed with one item.
            var (queueItemId, _) = await client.SendDocumentsAsync(new List<DocumentSource>
            {
                new() { Id = "D-7", OrganizationCode = MorpheusHost.OrganizationCode, ReferenceId = referenceId.ToString(), Version = 2m, Metadata = "m" }
            });
            var finished = await client.DataServiceIntegrationConnector.WaitForDataTransformationFinish(queueItemId);
            var queue = await sp.GetRequiredService<IDataServiceFacade>().GetInputQueueStatusAsync(MorpheusHost.TenantId, new PagingFilter { Limit = 100 });
            return (finished.Status, queue.Single(q => q.QueueItemId == queueItemId).ItemCount);
        });
        Assert.Equal((ALTEVO.DataService.Edge.Contracts.EdgeEnqueueDataStatus.Completed, 1), status);

        // Publishing a creation event for the same record is expected to make the host store the
        // document in DocumentFacade.Documents under referenceId, with ExternalId prefixed by the
        // data source id and the version kept.
        await Host.PublishAsync(new DataRecordCreatedEvent { DataSourceId = MorpheusHost.DataSourceId, DataModelId = DocumentQueryResult.DataIntegrationModelId, DataRecordId = referenceId });
        // Event handling is asynchronous, so the test waits up to 20 seconds for the entry.
        await Until(() => DocumentFacade.Documents.ContainsKey(referenceId), 20);
        Assert.Equal($"{MorpheusHost.DataSourceId}:D-7", DocumentFacade.Documents[referenceId].ExternalId);
        Assert.Equal(2m, DocumentFacade.Documents[referenceId].Version);
    }

    [Fact]
    public async Task Data_of_a_model_is_read_by_field_and_as_json_and_a_model_not_consumed_is_refused()
    {
        var model = DocumentQueryResult.DataIntegrationModelId;
        string r1 = Guid.NewGuid().ToString(), r2 = Guid.NewGuid().ToString();
        var (byField, json) = await Host.AsOwnerAsync(async sp =>
        {
            var client = sp.GetRequiredService<IIntegrationDocumentClient>();
            // Two documents of organization M2 with different Metadata values.
            var (queueItemId, _) = await client.SendDocumentsAsync(new List<DocumentSource>
            {
                new() { Id = r1, OrganizationCode = "M2", Metadata = "read-me" }, new() { Id = r2, OrganizationCode = "M2", Metadata = "other" }
            });
            await client.DataServiceIntegrationConnector.WaitForDataTransformationFinish(queueItemId);
            var connector = client.DataServiceIntegrationConnector;
            var paging = new PagingFilter { Limit = 10 };
            // The scalar filter on Metadata must return only r1. The JSON read filtered by the
            // external id "data source:r2" must return only r2's item.
            return (await connector.GetDataFilteredByScalarAsync<DocumentQueryResult>(model, new("Metadata", "read-me"), paging, "M2"),
                    await connector.GetDataItemsAsJsonAsync(model, paging, "M2", $"{MorpheusHost.DataSourceId}:{r2}"));
        });
        Assert.Equal($"{MorpheusHost.DataSourceId}:{r1}", Assert.Single(byField).ExternalId);
        Assert.Equal("other", (string)Assert.Single(json)["Metadata"]);
        // GetDataFromDataServiceAsync for the same model is expected to throw
        // DataServiceConfigException.
        await Assert.ThrowsAsync<DataServiceConfigException>(() => Host.AsOwnerAsync(sp =>
            sp.GetRequiredService<IIntegrationDocumentClient>().DataServiceIntegrationConnector.GetDataFromDataServiceAsync<DocumentQueryResult>(model, "M2")));
    }

    [Fact]
    public async Task An_event_for_a_record_the_data_service_lacks_is_logged_as_an_error()
    {
        var operationId = Guid.NewGuid();
        // The event names a random record id that was never sent to the data service.
        await Host.PublishAsync(new DataRecordUpdatedEvent { DataSourceId = MorpheusHost.DataSourceId, DataModelId = DocumentQueryResult.DataIntegrationModelId, DataRecordId = Guid.NewGuid(), OperationId = operationId });
        IList<ALTEVO.DataService.Contracts.OperatingLogModel> log = null;
        // The log is queried for Error entries of this operationId; .Result blocks because Until
        // takes a synchronous Func<bool>. The single entry's single detail line must mention
        // KeyNotFoundException.
        await Until(() => (log = Host.AsOwnerAsync(sp => sp.GetRequiredService<IDataServiceFacade>()
            .GetOperationLogAsync(MorpheusHost.TenantId, new PagingFilter { Limit = 10 }, null, StatusSeverity.Error, operationId, null)).Result).Count > 0, 20);
        Assert.Contains("KeyNotFoundException", Assert.Single(log).Details.Single());
    }

    [Fact]
    public async Task Queued_jobs_run_in_the_background_a_failing_one_waits_for_its_retry_and_a_finished_one_cannot_be_skipped()
    {
        var (okId, badId) = await Host.AsOwnerAsync(async sp =>
        {
            var user = sp.GetRequiredService<IRuntimeContext>().Security.User;
            var service = sp.GetRequiredService<IIntegrationProcessService>();
            // Job builds a queue entry whose Type is the name of JobFacade.CountWordsAsync, with
            // ContractorInfo tying it to the host's tenant and organization.
            IntegrationProcessQueue Job(string text) => new(Guid.NewGuid().ToString(), user)
            {
                Type = nameof(JobFacade.CountWordsAsync), Data = new WordCountJob { Text = text },
                ContractorInfo = new IntegrationContractorInfo { TenantId = MorpheusHost.TenantId, OrganizationId = MorpheusHost.OrganizationId, OrganizationCode = MorpheusHost.OrganizationCode, Source = "Test" }
            };
            // "a b c d" holds four words; a lone space holds none, and that job fails.
            return ((await service.TryAddIntegrationProcessAsync(Job("a b c d"))).Id, (await service.TryAddIntegrationProcessAsync(Job(" "))).Id);
        });
        Task<IntegrationProcessQueueModelSummary> Get(string id) => Host.AsOwnerAsync(sp => sp.GetRequiredService<IIntegrationQueueFacade>().GetIntegrationProcessQueueByIdAsync(MorpheusHost.TenantId, id));
        // Waits up to 60 seconds until the good job has finished and the bad one has a counted
        // repetition.
        await Until(() => Get(okId).Result.FinishedOn != null && Get(badId).Result.NumberRepetitions > 0, 60);

        var ok = await Get(okId);
        Assert.Equal(IntegrationExecutionStatus.Success, ok.IntegrationExecutionResultStatus);
        Assert.Equal(4, JobFacade.Counts["a b c d"]);
        var bad = await Get(badId);
        Assert.Null(bad.FinishedOn);
        Assert.Equal("Nothing to count", bad.Message);
        // The failed job stays unfinished, keeps its message, and has its next ExecutionOn more
        // than 2 seconds ahead, so its retry is postponed.
        Assert.True(bad.ExecutionOn > DateTime.UtcNow.AddSeconds(2));

        // Skipping a finished job throws InvalidOperationException, while the unfinished failed
        // job can be skipped and returns true.
        await Assert.ThrowsAsync<InvalidOperationException>(() => Host.AsOwnerAsync(sp => sp.GetRequiredService<IIntegrationQueueFacade>().SkipIntegrationProcessQueueByIdAsync(MorpheusHost.TenantId, okId)));
        Assert.True(await Host.AsOwnerAsync(sp => sp.GetRequiredService<IIntegrationQueueFacade>().SkipIntegrationProcessQueueByIdAsync(MorpheusHost.TenantId, badId)));
    }

    /// <summary>Seeds lookups of two new types and a folder with one of each, joins them in Czech (or as join says), applies the stages.</summary>
    private Task<FolderSummary> JoinFolderAsync(int state, int kind, Func<IAggregateFluent<FolderSummary>, IAggregateFluent<FolderSummary>> stages,
        Func<IDbContext, IAggregateFluent<Folder>, IAggregateFluent<FolderSummary>> join = null) => Host.AsOwnerAsync(async sp =>
    {
        var user = sp.GetRequiredService<IRuntimeContext>().Security.User;
        var repository = sp.GetRequiredService<ILookupEntityRepository>();
        // The state type gets OPEN in English and Czech and CLOSED in Czech only; the kind type
        // gets OPEN in English only, so the Czech join must fall back to English for the kind.
        await repository.AddAsync(new LookupEntity(Guid.NewGuid().ToString(), user, "OPEN", state) { Order = 1, Name = new LocalizedValue<string>(("en-US", "Open"), ("cs-CZ", "Otevřeno")) });
        await repository.AddAsync(new LookupEntity(Guid.NewGuid().ToString(), user, "CLOSED", state) { Order = 2, Name = new LocalizedValue<string>(("cs-CZ", "Uzavřeno")) });
        await repository.AddAsync(new LookupEntity(Guid.NewGuid().ToString(), user, "OPEN", kind) { Order = 1, Name = new LocalizedValue<string>(("en-US", "Open shelf")) });
        var db = sp.GetRequiredService<IDbContext>();
        // Both embedded values carry code OPEN, so only the relations' type numbers tell them
        // apart.
        var folder = new Folder(Guid.NewGuid().ToString(), new EmbeddedLookupEntity("OPEN", 1), new EmbeddedLookupEntity("OPEN", 1));
        await db.GetCollection<Folder>().InsertOneAsync(folder);
        var relations = new[]
        {
            new LookupEntityRelationModel { DomainProperyFullName = "State", SummaryModelPropertyName = "State", LookupEnum = state },
            new LookupEntityRelationModel { DomainProperyFullName = "Kind", SummaryModelPropertyName = "Kind", LookupEnum = kind },
        };
        // Matching by id keeps other tests' folders in the shared collection out of the pipeline.
        var matched = db.GetCollection<Folder>().Aggregate().Match(f => f.Id == folder.Id);
        // A join passed by the caller replaces the default cs-CZ LookupEntities join;
        // As<FolderSummary> lets the stages work on the summary shape.
        var joined = join?.Invoke(db, matched) ?? matched.LookupEntities(db.GetCollection<LookupEntity>(), relations, "cs-CZ").As<FolderSummary>();
        // SingleAsync requires exactly one resulting document.
        return await stages(joined).SingleAsync();
    });

    [Fact]
    public async Task Lookup_entities_join_each_code_of_its_type_in_the_language_or_in_english()
    {
        var folder = await JoinFolderAsync(81, 82, s => s);
        // One model per type: 81's OPEN in Czech and 82's OPEN falling back to English. CLOSED is
        // absent because the folder does not hold it.
        Assert.Equal(new[] { "81 OPEN Otevřeno", "82 OPEN Open shelf" }, folder.Matched.Select(m => $"{m.Type} {m.Code} {m.Name}").OrderBy(m => m));
    }

    [Fact]
    public async Task Lookup_stages_take_the_joined_entity_of_their_type()
    {
        // Per the expectations, AppendLookupStage fills StateCode and StateName from type 83, and
        // AppendLookupSpecificAttributeStage copies type 84's Name into KindName.
        // AppendLookupManyStage puts type 83's matches, here just OPEN with Order 1, into States.
        var folder = await JoinFolderAsync(83, 84, s => s.AppendLookupStage("State", 83).AppendLookupSpecificAttributeStage("KindName", "Name", 84).AppendLookupManyStage("States", 83));
        Assert.Equal(("OPEN", "Otevřeno", "Open shelf"), (folder.StateCode, folder.StateName, folder.KindName));
        Assert.Equal("OPEN Otevřeno 1", $"{Assert.Single(folder.States).Code} {folder.States[0].Name} {folder.States[0].Order}");
    }

    [Fact]
    public async Task Lookup_stages_over_a_join_named_by_language_code_take_the_language_or_english()
    {
        // This join matches on Code alone through the variable code (the folder's State.Code),
        // sets Name from its cs-CZ value and projects to the lookup model. OPEN entities of every
        // type therefore join, and the stages must pick theirs by type.
        var named = new EmptyPipelineDefinition<LookupEntity>().Match("{ $expr: { $eq: ['$Code', '$$code'] } }")
            .AppendStage(MongoDbExtensions.SetAttributeValueFromLanguageCode<LookupEntity, BsonDocument>("Name", "Name", "cs-CZ"))
            .Project<LookupEntity, BsonDocument, LookupEntityLookupModel>("{ _id: 0, Type: 1, Code: 1, Name: 1, Order: 1 }");
        var folder = await JoinFolderAsync(85, 86, s => s.AppendLookupStage("State", 85).AppendLookupSpecificAttributeStage("KindName", "Name", 86).AppendLookupManyStage("States", 85),
            (db, matched) => matched.Lookup(db.GetCollection<LookupEntity>(), new BsonDocument("code", "$State.Code"), named, (FieldDefinition<FolderSummary, LookupEntityLookupModel[]>)"Matched"));
        // The kind, lacking Czech, is again expected in English.
        Assert.Equal(("Otevřeno", "Open shelf", "Otevřeno"), (folder.StateName, folder.KindName, Assert.Single(folder.States).Name));
    }
}
