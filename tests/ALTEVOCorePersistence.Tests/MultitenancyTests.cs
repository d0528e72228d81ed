/*
 * Tests tenant-aware persistence on a host wired with the multitenancy core, a default tenant
 * DbContext, a repository factory, a hybrid repository accessor and a tenant seed migration, all
 * against the fixture server with master database master. A scope gets its tenant by assigning a
 * TenantContext to the scoped ITenantContextHolder before any tenant service is resolved from it.
 * Separate classes check tenant resolution through MultiTenantBuilder, with a list-backed store
 * and a strategy that reads the identifier from its context object.
 */
using System.Security.Claims;
using ALTEVO.Core.Multitenancy;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Multitenancy.Exceptions;
using ALTEVO.Core.Multitenancy.Extensions;
using ALTEVO.Core.Multitenancy.MongoDb;
using ALTEVO.Core.Multitenancy.MongoDb.Extensions;
using ALTEVO.Core.Multitenancy.Persistence;
using ALTEVO.Core.Multitenancy.Persistence.Migrations;
using ALTEVO.Core.Persistence;
using ALTEVO.Core.Persistence.MongoDb;
using ALTEVO.Core.Persistence.MongoDb.Migrations;
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.DependencyInjection;
using MongoDB.Driver;
using Xunit;

/// <summary>
/// Tenant seed that writes one note whose text is the tenant id, so the stored note shows which
/// tenant database it ran in.
/// </summary>
public class TenantSeed : IDataSeedMigration<ITenantDbContext>
{
    public string Code => "tenant-seed";
    public DateTime Position => new(2024, 1, 1);
    public Task ExecuteDataSeedMigrationAsync(IServiceProvider provider, ITenantDbContext dbContext, ClaimsPrincipal user, CancellationToken ct = default)
        => dbContext.GetCollection<Note>().InsertOneAsync(new Note { Id = "welcome", Text = dbContext.TenantContext.TenantId }, cancellationToken: ct);
}

public class MultitenancyTests : IClassFixture<MongoHost>
{
    /// <summary>
    /// One provider serves the whole class, so every test opens its own scope and tenant.
    /// </summary>
    private readonly ServiceProvider _host;

    public MultitenancyTests(MongoHost mongo)
    {
        var configuration = mongo.Configuration("master");
        var services = new ServiceCollection().AddLogging().AddMemoryCache().AddSingleton(configuration);
        services.AddMultitenancyCore();
        services.AddDefaultTenantDbContext(configuration.GetSection("MongoDbConnectionOptions"));
        services.AddRepoFactory();
        services.AddHybridRepositoryAccessor<IRepository<Note, string>, MongoRepository<Note, string>>();
        services.AddHybridMongoDbMigration().AddTenantDataSeedMigration<TenantSeed>();
        _host = services.BuildServiceProvider();
    }

    /// <summary>
    /// The holder must be filled before ITenantDbContext is resolved in this scope. The tenant id
    /// is used both as id and as identifier.
    /// </summary>
    private IServiceScope TenantScope(string tenantId)
    {
        var scope = _host.CreateScope();
        scope.ServiceProvider.GetRequiredService<ITenantContextHolder>().TenantContext = new TenantContext { Tenant = new TenantInfo(tenantId, tenantId) };
        return scope;
    }

    /// <summary>
    /// Reads every note in the context's collection and keeps only the ids.
    /// </summary>
    private static List<string> Ids(IDbContext db) => db.GetCollection<Note>().Find(_ => true).ToList().Select(n => n.Id).ToList();

    [Fact]
    public void The_scope_selector_writes_to_the_tenant_or_the_master_database()
    {
        using var scope = TenantScope("42");
        var selector = scope.ServiceProvider.GetRequiredService<IDbScopeSelector<IRepository<Note, string>>>();
        // The same selector hands out a tenant repository and a master repository, so one scope
        // can write to both databases.
        selector.GetRepository(DataAccessLevel.Tenant).Add(new Note { Id = "t" });
        selector.GetRepository(DataAccessLevel.Master).Add(new Note { Id = "m" });

        var tenantDb = scope.ServiceProvider.GetRequiredService<ITenantDbContext>();
        // The tenant database name comes from the tenant id, so tenant 42 gives ASP-42.
        Assert.Equal("ASP-42", tenantDb.DatabaseName);
        Assert.Contains("t", Ids(tenantDb));
        var masterDb = scope.ServiceProvider.GetRequiredService<IRepoFactory>().GetOrCreateMasterDbContext();
        Assert.Equal("master", masterDb.DatabaseName);
        // Master holds only m, which shows the tenant write stayed in the tenant database.
        Assert.Equal(new[] { "m" }, Ids(masterDb));
    }

    [Fact]
    public async Task Tenant_migrations_run_in_the_tenant_database()
    {
        using var scope = TenantScope("7");
        var tenantDb = scope.ServiceProvider.GetRequiredService<ITenantDbContext>();
        // Runs the registered tenant migrations with this scope's provider and tenant context.
        // Afterwards tenant 7's database holds exactly the seeded note welcome.
        await scope.ServiceProvider.GetRequiredService<ITenantDbMigrationProcessor>()
            .ExecuteTenantMigrationsAsync(scope.ServiceProvider, tenantDb, new ClaimsPrincipal(), default);
        Assert.Equal(new[] { "welcome" }, Ids(tenantDb));
    }

    [Fact]
    public void A_scope_without_a_valid_tenant_gets_no_tenant_database()
    {
        using var scope = _host.CreateScope();
        // With no tenant in the holder, resolving the tenant context throws
        // InvalidTenantException. An empty tenant id is already rejected by the TenantInfo
        // constructor.
        Assert.Throws<InvalidTenantException>(() => scope.ServiceProvider.GetRequiredService<ITenantDbContext>());
        Assert.Throws<ArgumentNullException>(() => new TenantInfo("", "x"));
    }
}

/// <summary>
/// A known identifier maps to a TenantInfo with id id- plus the identifier, and an unknown one
/// gives null. Lookup by id removes every id- in the string and reuses the identifier lookup, so
/// id-acme finds acme.
/// </summary>
public class ListTenantStore(params string[] tenants) : ITenantStore
{
    public Task<ITenantInfo> TryGetByIdentifierAsync(string tenantIdentifier)
        => Task.FromResult<ITenantInfo>(tenants.Contains(tenantIdentifier) ? new TenantInfo("id-" + tenantIdentifier, tenantIdentifier) : null);
    public Task<ITenantInfo> TryGetByIdAsync(string tenantId)
        => TryGetByIdentifierAsync(tenantId.Replace("id-", ""));
}

/// <summary>
/// Treats the context object itself as the tenant identifier, so a non-string context makes the
/// cast throw.
/// </summary>
public class HeaderStrategy : ALTEVO.Core.Multitenancy.Strategies.ITenantResolveStrategy
{
    public Task<ALTEVO.Core.Multitenancy.Strategies.TenantResolveStrategyResult> ResolveTenantAsync(object context)
        => Task.FromResult(new ALTEVO.Core.Multitenancy.Strategies.TenantResolveStrategyResult(identifier: (string)context));
}

public class MultiTenantBuilderTests
{
    [Fact]
    public async Task Strategies_and_stores_registered_by_the_builder_resolve_a_tenant()
    {
        var services = new ServiceCollection().AddMultitenancyCore();
        // Each store's object array is passed to its constructor, where the string array becomes
        // the params list. Two stores are registered, and the single resolved ITenantStore must
        // still find acme, which only the first one lists.
        new ALTEVO.Core.Multitenancy.Dependency.MultiTenantBuilder(services)
            .AddTenantResolveStrategy<HeaderStrategy>(ServiceLifetime.Singleton)
            .AddTenantStore<ListTenantStore>(ServiceLifetime.Singleton, new object[] { new[] { "acme" } })
            .AddTenantStore<ListTenantStore>(ServiceLifetime.Singleton, new object[] { new[] { "other" } });
        var sp = services.BuildServiceProvider();

        var resolved = await sp.GetRequiredService<ALTEVO.Core.Multitenancy.Strategies.ITenantResolveStrategy>().ResolveTenantAsync("acme");
        var tenant = await sp.GetRequiredService<ITenantStore>().TryGetByIdentifierAsync(resolved.Identifier);
        Assert.Equal("id-acme", tenant.Id);
        Assert.Equal("id-acme", new TenantContext { Tenant = tenant }.TenantId);
        // A context with no tenant throws on TenantId instead of returning null.
        Assert.Throws<InvalidTenantException>(() => new TenantContext().TenantId);
    }
}
