/*
 * Extends the general migration processor with tenant operations. Each method works on a given
 * tenant context, takes the service provider to resolve migrations from, the acting user as a
 * ClaimsPrincipal, and an optional cancellation token.
 */
using ALTEVO.Core.Multitenancy.MongoDb;
using ALTEVO.Core.Persistence.MongoDb.Migrations;
using System.Security.Claims;

namespace ALTEVO.Core.Multitenancy.Persistence.Migrations;

public interface ITenantDbMigrationProcessor : IDbMigrationProcessor
{
	Task ExecuteTenantMigrationsAsync(IServiceProvider provider, ITenantDbContext dbContext,
		ClaimsPrincipal user, CancellationToken ct = default);

	Task ExecuteTenantOnDemandMigrationForApplicationAsync(IServiceProvider serviceProvider,
		ITenantDbContext dbContext,
		ClaimsPrincipal user,
		CancellationToken ct = default);

	Task ExecuteTenantMigrationAsync(IServiceProvider serviceProvider,
		ITenantDbContext dbContext,
		ClaimsPrincipal user,
		CancellationToken ct = default);
}
