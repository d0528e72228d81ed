/*
 * A database context that also exposes its tenant through TenantContext.
 */
using ALTEVO.Core.Persistence.MongoDb;

namespace ALTEVO.Core.Multitenancy.MongoDb
{
	public interface ITenantDbContext:IDbContext
	{
		ITenantContext TenantContext { get; }
	}
}
