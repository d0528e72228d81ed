/*
 * A tenant database context whose database name is derived from the tenant id captured at
 * construction.
 */
using ALTEVO.Core.Persistence.MongoDb;
using ALTEVO.Core.Persistence.MongoDb.Options;
using Microsoft.Extensions.Options;
using System;

namespace ALTEVO.Core.Multitenancy.MongoDb
{
    public class TenantDbContext : DbContext, ITenantDbContext
    {
        public TenantDbContext(IOptions<MongoDbConnectionOptions> options, ITenantContext tenantContext, IServiceProvider serviceProvider) :
            base(options, serviceProvider)
        {
            TenantContext = tenantContext;
            // Runs before TenantId is copied; the id then stays fixed for the context's lifetime.
            TenantContext.CheckTenantValidity(); // check tenant validity when the instance is created
            TenantId = tenantContext.TenantId;
        }

        public ITenantContext TenantContext { get; }
        public string TenantId { get; }

        protected override string BuildDatabaseName()
        {
            // A null or empty prefix falls back to "ASP". For example, prefix "app" and tenant
            // "t1" give "app-t1", and no prefix gives "ASP-t1".
            if (string.IsNullOrEmpty(Options.DatabaseNamePrefix))
            {
                return "ASP-" + TenantId;
            }
            return Options.DatabaseNamePrefix + "-" + TenantId;
        }
    }
}
