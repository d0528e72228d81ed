/*
 * Checks two diagnostics of the MongoDB persistence layer: the registered health check and the
 * tracing of driver commands. Both tests use the server of the shared MongoHost fixture, and each
 * builds its own service collection with its own database name, so they share the server but not
 * their data.
 */
using System.Diagnostics;
using ALTEVO.Core.Persistence.MongoDb;
using ALTEVO.Core.Persistence.MongoDb.HealthChecks;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Diagnostics.HealthChecks;
using MongoDB.Driver;
using Xunit;

public class MongoDbDiagnosticsTests : IClassFixture<MongoHost>
{
    private readonly MongoHost _mongo;
    public MongoDbDiagnosticsTests(MongoHost mongo) => _mongo = mongo;

    [Fact]
    public async Task The_health_check_pings_the_server_and_needs_a_connection_string()
    {
        var services = _mongo.Services("health");
        // The mode is set before the first provider is built, and that first check must report
        // Healthy against the running server.
        services.Configure<ALTEVO.Core.Persistence.MongoDb.Options.MongoDbConnectionOptions>(o => o.HealthCheckMode = ALTEVO.Core.HealthChecks.HealthCheckMode.Default);
        services.AddHealthChecks().AddCheck<MongoDbHealthCheck>("mongo");
        var health = services.BuildServiceProvider().GetRequiredService<HealthCheckService>();
        Assert.Equal(HealthStatus.Healthy, (await health.CheckHealthAsync()).Status);

        // Configure delegates accumulate on the same collection, so this one runs after the
        // section binding and clears the connection string. It only affects the second provider
        // built below, whose check must then describe the missing parameter.
        services.Configure<ALTEVO.Core.Persistence.MongoDb.Options.MongoDbConnectionOptions>(o => o.ConnectionString = null);
        var report = await services.BuildServiceProvider().GetRequiredService<HealthCheckService>().CheckHealthAsync();
        Assert.Equal("Missing parameter 'connectionString' in the configuration.", report.Entries["mongo"].Description);
    }

    [Fact]
    public void Commands_are_traced_as_client_activities_named_by_collection()
    {
        var started = new List<Activity>();
        // Only the listener named MongoDB is followed, and the current Activity is captured on
        // every event whose key ends in .Start. The list is locked because events and the
        // assertion can touch it from different threads.
        using var subscription = DiagnosticListener.AllListeners.Subscribe(new Observer<DiagnosticListener>(l =>
        {
            if (l.Name == "MongoDB") l.Subscribe(new Observer<KeyValuePair<string, object>>(e => { if (e.Key.EndsWith(".Start")) lock (started) started.Add(Activity.Current); }));
        }));
        var db = _mongo.Services("traced").BuildServiceProvider().GetRequiredService<IDbContext>();
        // ToList makes the find actually run. The assertion expects an activity named
        // collection.operation, here notes.find, tagged with the database name.
        db.GetCollection<Note>().Find(n => n.Text == "x").ToList();
        lock (started)
            Assert.Contains(started, a => a.DisplayName == "notes.find" && (string)a.GetTagItem("db.name") == "traced");
    }

    /// <summary>
    /// Adapter that forwards OnNext to the delegate and ignores completion and errors.
    /// </summary>
    private class Observer<T>(Action<T> next) : IObserver<T>
    {
        public void OnCompleted() { }
        public void OnError(Exception error) { }
        public void OnNext(T value) => next(value);
    }
}
