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

public class TenantSeed : IDataSeedMigration<ITenantDbContext>
{
    public string Code => "tenant-seed";
    public DateTime Position => new(2024, 1, 1);
    public Task ExecuteDataSeedMigrationAsync(IServiceProvider provider, ITenantDbContext dbContext, ClaimsPrincipal user, CancellationToken ct = default)
        => dbContext.GetCollection<Note>().InsertOneAsync(new Note { Id = "welcome", Text = dbContext.TenantContext.TenantId }, cancellationToken: ct);
}

public class MultitenancyTests : IClassFixture<MongoHost>
{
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

    private IServiceScope TenantScope(string tenantId)
    {
        var scope = _host.CreateScope();
        scope.ServiceProvider.GetRequiredService<ITenantContextHolder>().TenantContext = new TenantContext { Tenant = new TenantInfo(tenantId, tenantId) };
        return scope;
    }

    private static List<string> Ids(IDbContext db) => db.GetCollection<Note>().Find(_ => true).ToList().Select(n => n.Id).ToList();

    [Fact]
    public void The_scope_selector_writes_to_the_tenant_or_the_master_database()
    {
        using var scope = TenantScope("42");
        var selector = scope.ServiceProvider.GetRequiredService<IDbScopeSelector<IRepository<Note, string>>>();
        selector.GetRepository(DataAccessLevel.Tenant).Add(new Note { Id = "t" });
        selector.GetRepository(DataAccessLevel.Master).Add(new Note { Id = "m" });

        var tenantDb = scope.ServiceProvider.GetRequiredService<ITenantDbContext>();
        Assert.Equal("ASP-42", tenantDb.DatabaseName);
        Assert.Contains("t", Ids(tenantDb));
        var masterDb = scope.ServiceProvider.GetRequiredService<IRepoFactory>().GetOrCreateMasterDbContext();
        Assert.Equal("master", masterDb.DatabaseName);
        Assert.Equal(new[] { "m" }, Ids(masterDb));
    }

    [Fact]
    public async Task Tenant_migrations_run_in_the_tenant_database()
    {
        using var scope = TenantScope("7");
        var tenantDb = scope.ServiceProvider.GetRequiredService<ITenantDbContext>();
        await scope.ServiceProvider.GetRequiredService<ITenantDbMigrationProcessor>()
            .ExecuteTenantMigrationsAsync(scope.ServiceProvider, tenantDb, new ClaimsPrincipal(), default);
        Assert.Equal(new[] { "welcome" }, Ids(tenantDb));
    }

    [Fact]
    public void A_scope_without_a_valid_tenant_gets_no_tenant_database()
    {
        using var scope = _host.CreateScope();
        Assert.Throws<InvalidTenantException>(() => scope.ServiceProvider.GetRequiredService<ITenantDbContext>());
        Assert.Throws<ArgumentNullException>(() => new TenantInfo("", "x"));
    }
}
