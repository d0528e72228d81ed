/*
 * Holds MongoDB connection settings: the connection string, optional database and collection name
 * prefixes, an explicit database name, an optional LINQ provider choice, and the health-check
 * mode, which defaults to Disabled.
 */
using MongoDB.Driver.Linq;
using ALTEVO.Core.HealthChecks;
using System;

namespace ALTEVO.Core.Persistence.MongoDb.Options
{
    public class MongoDbConnectionOptions : IPlatformHealthCheckOptions
    {
        public MongoDbConnectionOptions()
        {
        }

        /// <summary>
        /// Only the connection string is required: null or empty throws ArgumentNullException,
        /// while the other three values may be null. The parameterless constructor skips this
        /// check.
        /// </summary>
        public MongoDbConnectionOptions(string connectionString, string databaseNamePrefix, string collectionNamePrefix, string databaseName)
        {
            if (string.IsNullOrEmpty(connectionString))
            {
                throw new ArgumentNullException(nameof(connectionString));
            }
            this.ConnectionString = connectionString;
            this.DatabaseNamePrefix = databaseNamePrefix;
            this.CollectionNamePrefix = collectionNamePrefix;
            this.DatabaseName = databaseName;
        }

        public string? DatabaseNamePrefix { get; set; }

        public string? CollectionNamePrefix { get; set; }

        public string? DatabaseName { get; set; }
        public LinqProvider? LinqProvider { get; set; }

        public string? ConnectionString { get; set; }

        public HealthCheckMode HealthCheckMode { get; set; } = HealthCheckMode.Disabled;
    }
}
