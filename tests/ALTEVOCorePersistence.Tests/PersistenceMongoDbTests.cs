/*
 * Exercises the MongoDB repositories and DbContext against the fixture server. It covers CRUD with
 * case-insensitive ids, cursor paging, sequence ids on batch inserts, audit history, migrations,
 * class mapping, application isolation and polymorphic collections. The entities are declared
 * here: Note maps to notes through its Table attribute, Line and Shape carry a SequenceId for
 * paging, and Invoice is marked auditable. Each test picks its own database name through
 * MongoHost.Services, and some add a collection prefix, audit or migration services before
 * building the provider.
 */
using System.ComponentModel.DataAnnotations.Schema;
using System.Security.Claims;
using ALTEVO.Core.Domain;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.Core.Persistence.Annotations;
using ALTEVO.Core.Persistence.MongoDb;
using ALTEVO.Core.Persistence.MongoDb.Extensions;
using ALTEVO.Core.Persistence.MongoDb.Migrations;
using ALTEVO.Core.Persistence.MongoDb.Options;
using ALTEVO.Core.Persistence.Pagination;
using Microsoft.Extensions.DependencyInjection;
using MongoDB.Driver;
using Xunit;

/// <summary>
/// The Table attribute names the collection, so under the Core prefix it appears as Core.notes.
/// </summary>
[Table("notes")]
public class Note : IEntity<string>
{
    public string Id { get; set; }
    public string Text { get; set; }
}

/// <summary>
/// Tests leave SequenceId unset, and the paged repository must fill it on insert because paging
/// cursors are built from it.
/// </summary>
public class Line : IPaginable
{
    public string Id { get; set; }
    public object SequenceId { get; set; }
    public int No { get; set; }
}

/// <summary>
/// Writes of this entity through a repository leave history entries in Invoice_hist.
/// </summary>
[AuditableEntity]
public class Invoice : IEntity<string>
{
    public string Id { get; set; }
    public decimal Amount { get; set; }
}

/// <summary>
/// Runs is static and therefore shared by every test in the process. Only the migration test reads
/// it, and it expects 1.
/// </summary>
public class SeedNotes : IDataSeedMigration<IDbContext>
{
    public static int Runs;
    public string Code => "seed-notes";
    public DateTime Position => new(2024, 1, 1);
    public Task ExecuteDataSeedMigrationAsync(IServiceProvider provider, IDbContext dbContext, ClaimsPrincipal user, CancellationToken ct = default)
    {
        Runs++;
        return dbContext.GetCollection<Note>().InsertOneAsync(new Note { Id = "seed", Text = "first" }, cancellationToken: ct);
    }
}

public class PersistenceMongoDbTests : IClassFixture<MongoHost>
{
    private readonly MongoHost _mongo;
    public PersistenceMongoDbTests(MongoHost mongo) => _mongo = mongo;

    [Fact]
    public async Task Repository_stores_finds_by_id_regardless_of_case_and_deletes()
    {
        // Core is the collection prefix, which is why the name checked at the end is Core.notes.
        var sp = _mongo.Services("crud", "Core").AddScoped<MongoRepository<Note, string>>().BuildServiceProvider();
        var repo = sp.GetRequiredService<MongoRepository<Note, string>>();
        await repo.AddAsync(new Note { Id = "AB.1", Text = "hello" });
        repo.Add(new Note { Id = "ab.12", Text = "other" });

        // Ids are matched regardless of case: AB.1 was stored and ab.1 finds it. The ab.12
        // document shares that prefix but must not be returned instead.
        Assert.Equal("hello", repo.GetById("ab.1").Text);
        Assert.Equal(new[] { "ab.12" }, repo.Get(n => n.Text == "other").Select(n => n.Id).ToArray());
        // Update and Delete also accept the id in either case, and after the delete the lookup
        // returns null.
        Assert.True(await repo.UpdateAsync(new Note { Id = "AB.1", Text = "changed" }));
        Assert.Equal("changed", repo.GetById("AB.1").Text);
        Assert.True(repo.Delete("ab.1"));
        Assert.Null(repo.GetById("AB.1"));
        // With true, the listed names include the prefix.
        Assert.Contains("Core.notes", sp.GetRequiredService<IDbContext>().GetCollectionNames(true));
    }

    [Fact]
    public async Task Paged_repository_pages_forward_and_back_from_a_cursor()
    {
        var sp = _mongo.Services("paging").AddScoped<MongoPagedRepository<Line>>().BuildServiceProvider();
        var repo = sp.GetRequiredService<MongoPagedRepository<Line>>();
        repo.AddMany(Enumerable.Range(1, 10).Select(i => new Line { Id = $"l{i}", No = i }).ToList());
        var all = repo.GetAll().ToList().OrderBy(l => l.No).ToList();

        var next = await repo.FindPagedAsync(null, new SequentialPagingFilter { LastRecordId = all[4].SequenceId.ToString(), PageSize = 2 });
        Assert.Equal(10, next.TotalCount);
        Assert.Equal(new[] { 7, 6 }, next.Items.Select(l => l.No));
        var previous = await repo.FindPagedAsync(l => l.No > 1, new SequentialPagingFilter { LastRecordId = all[4].SequenceId.ToString(), PageSize = 2, Direction = PagingDirection.Previous });
        Assert.Equal(9, previous.TotalCount);
        Assert.Equal(new[] { 4, 3 }, previous.Items.Select(l => l.No));
    }

    [Fact]
    public void Lazily_projected_batches_are_stored_with_paging_ids()
    {
        var sp = _mongo.Services("lazy").AddScoped<MongoPagedRepository<Line>>().BuildServiceProvider();
        // AddMany receives a lazily evaluated sequence rather than a list, and every stored line
        // must still get a SequenceId.
        sp.GetRequiredService<MongoPagedRepository<Line>>().AddMany(Enumerable.Range(1, 3).Select(i => new Line { Id = $"l{i}", No = i }));
        var shapes = new MongoPolymorphicRepository<Shape>(sp.GetRequiredService<IDbContext>());
        // The same check runs for the polymorphic repository with derived Circle items.
        shapes.Add(Enumerable.Range(1, 2).Select(i => new Circle { Id = $"c{i}", Radius = i }));

        Assert.All(sp.GetRequiredService<MongoPagedRepository<Line>>().GetAll().ToList(), l => Assert.NotNull(l.SequenceId));
        Assert.All(shapes.GetAll().ToList(), s => Assert.NotNull(s.SequenceId));
    }

    [Fact]
    public async Task Audited_entities_leave_their_history()
    {
        var services = _mongo.Services("audit").AddScoped<MongoRepository<Invoice, string>>();
        services.AddMongoDbAudit();
        using var sp = services.BuildServiceProvider().CreateScope();
        ((ALTEVO.Core.Persistence.Audit.AuditScope)sp.ServiceProvider.GetRequiredService<ALTEVO.Core.Persistence.Audit.IAuditScope>()).User = new ClaimsPrincipal(new ClaimsIdentity(new[] { new Claim(ClaimTypes.Name, "bob") }, "test"));
        var repo = sp.ServiceProvider.GetRequiredService<MongoRepository<Invoice, string>>();
        repo.Add(new Invoice { Id = "i1", Amount = 10 });
        repo.Update(new Invoice { Id = "i1", Amount = 12 });

        var history = sp.ServiceProvider.GetRequiredService<IDbContext>().AuditProvider.GetHistory<Invoice>().ToList();
        Assert.Equal(new[] { "bob", "bob" }, history.Select(h => h.ModifiedBy));
        // History is stored in a collection named after the entity type plus _hist.
        Assert.Contains("Invoice_hist", sp.ServiceProvider.GetRequiredService<IDbContext>().GetCollectionNames());
    }

    [Fact]
    public async Task Migrations_run_once_and_are_recorded()
    {
        var services = _mongo.Services("migrations");
        services.AddMongoDbMigration().AddMasterDataSeedMigration<SeedNotes>();
        var sp = services.BuildServiceProvider();
        // Points the processor at the same server and migrations database that the provider's
        // context uses.
        var options = new MongoDbConnectionOptions(_mongo.ConnectionString, null, null, "migrations");
        var processor = sp.GetRequiredService<IDbMigrationProcessor>();

        // The second run must find seed-notes already recorded and skip it, so Runs stays 1.
        await processor.ExecuteMigrationsAsync(sp, options, new ClaimsPrincipal(), default);
        await processor.ExecuteMigrationsAsync(sp, options, new ClaimsPrincipal(), default);

        var db = sp.GetRequiredService<IDbContext>();
        Assert.Equal(1, SeedNotes.Runs);
        // The history item lives in the migrated database and marks the migration as successful.
        Assert.True((await db.GetCollection<MigrationHistoryItem>().Find(h => h.Code == "seed-notes").SingleAsync()).IsSuccess);
        Assert.Equal("first", db.GetCollection<Note>().Find(n => n.Id == "seed").Single().Text);
    }

    [Fact]
    public async Task Application_collection_prefixes_are_found_without_a_collection_prefix()
    {
        // There is no collection prefix here. The unprefixed notes collection is not counted,
        // while App1.Orders yields the single application prefix App1.
        var db = _mongo.Services("apps").BuildServiceProvider().GetRequiredService<IDbContext>();
        db.GetCollection<Note>().InsertOne(new Note { Id = "1" });
        await db.CreateCollectionByNameAsync("App1.Orders");
        Assert.Equal(new[] { "App1" }, db.GetCollectionNamePrefixesOfApplications());
    }
}

public enum ShopKind { Store, Online }

/// <summary>
/// The constructor that takes a user records that user's name as CreatedBy, which the mapping test
/// reads back.
/// </summary>
public class Shop : BaseEntity<string>
{
    public Shop() { }
    public Shop(string id, ClaimsPrincipal user) : base(id, user) { }
    public ShopKind Kind { get; set; }
}

/// <summary>
/// Stores every enum by name and auto-maps Shop.
/// </summary>
public class ShopMapping : DbMappingBase
{
    protected override void MapDomainEntities()
    {
        ConfigureAllEnumAsStringConvention();
        TryMapEntity<Shop>(map => map.AutoMap());
    }
}

public class MappingTests : IClassFixture<MongoHost>
{
    private readonly MongoHost _mongo;
    public MappingTests(MongoHost mongo) => _mongo = mongo;

    [Fact]
    public void Mapped_domain_entities_keep_audit_fields_get_guid_ids_and_store_enums_as_strings()
    {
        // Driver class maps are process-wide, so they are registered before the first Shop is
        // serialized.
        new ShopMapping().RegisterClassMaps();
        var sp = _mongo.Services("mapping").AddScoped<MongoRepository<Shop, string>>().BuildServiceProvider();
        var repo = sp.GetRequiredService<MongoRepository<Shop, string>>();
        var alice = new ClaimsPrincipal(new ClaimsIdentity(new[] { new Claim(ClaimTypes.Name, "alice") }, "test"));
        repo.Add(new Shop("s-1", alice) { Kind = ShopKind.Online });
        // Without an id, the repository assigns a GUID string and returns it on the added entity.
        var generated = repo.Add(new Shop { Kind = ShopKind.Store });

        Assert.True(Guid.TryParse(generated.Id, out _));
        Assert.Equal("alice", repo.GetById("s-1").CreatedBy);
        var shops = sp.GetRequiredService<IDbContext>().GetCollection<Shop>();
        // Reads the same collection as raw BsonDocument to see the stored form: Kind is the string
        // Online, not a number.
        var raw = shops.Database.GetCollection<MongoDB.Bson.BsonDocument>(shops.CollectionNamespace.CollectionName).Find(d => d["_id"] == "s-1").Single();
        Assert.Equal("Online", raw["Kind"].AsString);
    }
}

/// <summary>
/// The isolation attribute puts this entity into collections of the current hosted application,
/// named with its prefix, for example Billing.Setting.
/// </summary>
[ApplicationIsolation]
public class Setting : IEntity<string>
{
    public string Id { get; set; }
}

/// <summary>
/// Application info that is always valid, with its code and prefix supplied by the test.
/// </summary>
public record HostedApp(string ApplicationCode, string CollectionNamePrefix) : IMongoDbApplicationInfo
{
    public bool IsValid => true;
}

public class ApplicationIsolationTests : IClassFixture<MongoHost>
{
    private readonly MongoHost _mongo;
    public ApplicationIsolationTests(MongoHost mongo) => _mongo = mongo;

    [Fact]
    public void Isolated_entities_of_a_hosted_application_get_its_own_collections()
    {
        var sp = _mongo.Services("hosted").AddScoped<MongoRepository<Setting, string>>().AddScoped<MongoRepository<Note, string>>().BuildServiceProvider();
        using var scope = sp.CreateScope();
        // The holder is scoped, so the info is set before any repository or context is resolved
        // from the scope. Only Setting is isolated, and Note stays in notes.
        scope.ServiceProvider.GetRequiredService<MongoDbApplicationInfoHolder>().SetInfo(new HostedApp("BILLING", "Billing"));
        scope.ServiceProvider.GetRequiredService<MongoRepository<Setting, string>>().Add(new Setting { Id = "s" });
        scope.ServiceProvider.GetRequiredService<MongoRepository<Note, string>>().Add(new Note { Id = "n" });

        var db = scope.ServiceProvider.GetRequiredService<IDbContext>();
        Assert.Equal(new[] { "Billing.Setting", "notes" }, db.GetCollectionNames(true).OrderBy(n => n));
        // Billing is the only application prefix found.
        Assert.Equal(new[] { "Billing" }, db.GetCollectionNamePrefixesOfApplications());
    }

    [Fact]
    public async Task An_existing_isolated_collection_under_a_collection_prefix_is_not_created_again_after_a_restart()
    {
        var sp = _mongo.Services("hosted-prefix", "Core").BuildServiceProvider();
        // Each call uses a fresh scope and context, as a restarted process would. The first
        // creation returns true, and the second returns false because the isolated collection
        // under the Core prefix already exists.
        async Task<bool> CreateInNewProcess()
        {
            using var scope = sp.CreateScope();
            scope.ServiceProvider.GetRequiredService<MongoDbApplicationInfoHolder>().SetInfo(new HostedApp("BILLING", "Billing"));
            var db = scope.ServiceProvider.GetRequiredService<IDbContext>();
            return await db.CreateCollectionByNameAsync(db.GetCollectionName<Setting>());
        }

        Assert.True(await CreateInNewProcess());
        Assert.False(await CreateInNewProcess());
    }
}

/// <summary>
/// Root of a polymorphic hierarchy stored in shapes. BsonKnownTypes registers Circle and Square so
/// the driver writes a discriminator and reads each document back as its own type.
/// </summary>
[Table("shapes"), MongoDB.Bson.Serialization.Attributes.BsonDiscriminator(RootClass = true), MongoDB.Bson.Serialization.Attributes.BsonKnownTypes(typeof(Circle), typeof(Square))]
public class Shape : IPaginable
{
    public string Id { get; set; }
    public object SequenceId { get; set; }
}

public class Circle : Shape { public double Radius { get; set; } }

public class Square : Shape { public double Side { get; set; } }

public class PolymorphicRepositoryTests : IClassFixture<MongoHost>
{
    private readonly MongoHost _mongo;
    public PolymorphicRepositoryTests(MongoHost mongo) => _mongo = mongo;

    [Fact]
    public async Task Derived_types_share_the_base_collection_and_come_back_as_themselves()
    {
        // The repository is built directly from the context rather than resolved from the
        // container.
        var shapes = new MongoPolymorphicRepository<Shape>(_mongo.Services("shapes").BuildServiceProvider().GetRequiredService<IDbContext>());
        await shapes.AddAsync(new Circle { Id = "c", Radius = 2 });
        shapes.Add(new Square { Id = "s", Side = 3 });

        var all = shapes.GetAll().ToList();
        Assert.Equal(2.0, Assert.IsType<Circle>(all.Single(x => x.Id == "c")).Radius);
        Assert.IsType<Square>(all.Single(x => x.Id == "s"));
        // A page without a cursor still counts both derived documents.
        Assert.Equal(2, (await shapes.FindPagedAsync(null, new SequentialPagingFilter { PageSize = 5 })).TotalCount);
    }
}
