/*
 * Extends the migration builder so registered migrations can be read back as service descriptors.
 */
using ALTEVO.Core.Persistence.MongoDb.Audit;
using ALTEVO.Core.Persistence.MongoDb.Migrations;
using ALTEVO.Core.Persistence.MongoDb.Options;
using Microsoft.Extensions.DependencyInjection;
using MongoDB.Driver;
using System.Collections.Generic;
using System.Security.Claims;

namespace ALTEVO.Core.Persistence.MongoDb.Extensions
{
    public interface IMongoDbComponentMigrationStrategy : IMongoDbMigrationBuilder
    {
        /// <summary>
        /// Descriptors that callers can add to a service collection.
        /// </summary>
        IEnumerable<ServiceDescriptor> GetMigrations();
    }
}
