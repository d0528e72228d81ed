/*
 * Test fixture that starts an in-memory MongoDB server and builds configuration and service
 * collections aimed at it. Services binds MongoDbConnectionOptions from the configuration made by
 * Configuration and registers a scoped IDbContext, so each test can choose its own database and
 * collection prefix on the shared server.
 */
using ALTEVO.Core.Persistence.MongoDb;
using ALTEVO.Core.Persistence.MongoDb.Extensions;
using ALTEVO.Core.Persistence.MongoDb.Options;
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.DependencyInjection;
using MongoServer;

/// <summary>The MongoDB stand-in on a free port of 127.0.0.1, and a host's service collection pointed at it.</summary>
public sealed class MongoHost : IDisposable
{
    private readonly InMemoryMongoServer _server = new();

    // As a host does at start-up: the audit registers its object serializer before any mapping.
    static MongoHost() => new ServiceCollection().AddMongoDbAudit();

    public MongoHost() => _server.Start(0);

    /// <summary>
    /// Uses the port the server reports after Start(0), so it is only valid once the constructor
    /// has run.
    /// </summary>
    public string ConnectionString => $"mongodb://127.0.0.1:{_server.Port}";

    public IServiceCollection Services(string database, string collectionPrefix = null)
    {
        var configuration = Configuration(database, collectionPrefix);
        // The configuration is also registered as a singleton, so services that read
        // IConfiguration directly see the same values.
        var services = new ServiceCollection().AddLogging().AddMemoryCache().AddSingleton(configuration);
        services.Configure<MongoDbConnectionOptions>(configuration.GetSection("MongoDbConnectionOptions"));
        services.AddMongoDbApplicationInfo();
        services.AddScoped<IDbContext, DbContext>();
        return services;
    }

    /// <summary>
    /// The MasterConnectionOptions section repeats the same server and database, so master and
    /// default contexts point at the same place.
    /// </summary>
    public IConfiguration Configuration(string database, string collectionPrefix = null)
    {
        return new ConfigurationBuilder().AddInMemoryCollection(new Dictionary<string, string>
        {
            ["MongoDbConnectionOptions:ConnectionString"] = ConnectionString,
            ["MongoDbConnectionOptions:DatabaseName"] = database,
            ["MongoDbConnectionOptions:CollectionNamePrefix"] = collectionPrefix,
            ["MasterConnectionOptions:ConnectionString"] = ConnectionString,
            ["MasterConnectionOptions:DatabaseName"] = database,
        }).Build();
    }

    /// <summary>
    /// Stops the server when xUnit disposes the class fixture after the class's last test.
    /// </summary>
    public void Dispose() => _server.Stop();
}
