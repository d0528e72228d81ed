using ALTEVO.Core.HealthChecks;
using ALTEVO.Core.Persistence.MongoDb.Options;
using Microsoft.Extensions.Diagnostics.HealthChecks;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using MongoDB.Bson;
using MongoDB.Driver;
using MongoDB.Driver.Core.Clusters;
using System;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.Core.Persistence.MongoDb.HealthChecks;

/// <summary>
/// Checks that MongoDB answers a ping and that the client reports a connected cluster.
/// </summary>
public class MongoDbHealthCheck : PlatformHealthCheck<MongoDbConnectionOptions>
{
    private readonly string connectionString;

    public MongoDbHealthCheck(IOptions<MongoDbConnectionOptions> mongoDbConnectionOptions,
        ILogger<MongoDbHealthCheck> logger) : base(mongoDbConnectionOptions.Value, logger)
    {
        connectionString = mongoDbConnectionOptions.Value.ConnectionString;
    }

    protected override async Task<HealthCheckResult> PlatformHealthCheckAsync(HealthCheckContext context, CancellationToken cancellationToken)
    {
        try
        {
            // A missing connection string is reported as unhealthy instead of letting the client
            // throw.
            if (string.IsNullOrEmpty(connectionString)) return HealthCheckResult.Unhealthy("Missing parameter 'connectionString' in the configuration.");
            var client = new MongoClient(connectionString);
            //We can’t ping if we don’t have a database. 
            //MongoClient does not have the ability to execute commands by itself and must always figure out the server first, which requires a valid database object address.
            var db = client.GetDatabase("someFakeDatabaseOnlyForHealthCheck");
            // Ping needs no real data, so any database name works as a target and nothing is
            // created by it.
            var ping = await db.RunCommandAsync(new BsonDocumentCommand<BsonDocument>(new BsonDocument { { "ping", 1 } }), null, cancellationToken);
            if (ping.TryGetValue("ok", out BsonValue ok))
            {
                // Mongo accidentally returns "ok" : 1 as both int and double, depending on version of MongoDB
                if (!(ok.IsDouble && Math.Abs(ok.AsDouble - 1.0) < double.Epsilon || ok.IsInt32 && ok.AsInt32 == 1))
                {
                    return HealthCheckResult.Unhealthy("MongoDB is not ok");
                }
                else
                {
                    // A good ping is not enough by itself; the cluster state must also be
                    // Connected.
                    if (client.Cluster.Description.State == ClusterState.Connected) return HealthCheckResult.Healthy();
                    return HealthCheckResult.Unhealthy("MongoDB is not available");
                }
            }
            else return HealthCheckResult.Unhealthy("MongoDB is not ok");
        }
        catch (Exception ex)
        {
            // Any exception, including a timeout or cancellation, is reported as unhealthy instead
            // of being thrown.
            return HealthCheckResult.Unhealthy("MongoDB is in an unknown state", ex);
        }
    }
}
