/*
 * Narrows an IQueryable of audited entities by the released and deleted flags of a
 * BaseEntityFilter. It only composes Where clauses, so the query stays deferred and runs when the
 * caller enumerates it.
 */
using System.Linq;
using System.Linq.Expressions;
using ALTEVO.Core.Domain.Contracts;

namespace ALTEVO.Core.Domain
{
    public static class BaseEntityExtensions
    {
        public static IQueryable<TEntity> ApplyBaseEntityFilter<TEntity>(this IQueryable<TEntity> entityQuery,
            BaseEntityFilter entityFilter) where TEntity : IBaseEntity
        {
            if (entityFilter.IsAnything())
            {
                return entityQuery;
            }
            else if (entityFilter.IsNothing())
            {
                // Where(r => false) keeps the query's type and deferral while matching no rows.
                return entityQuery.Where(r => false);
            }

            // Each flag pair adds a condition only when exactly one of its two flags is set. The
            // released and deleted conditions are chained, so a row must meet both.
            if (entityFilter.Released && !entityFilter.Unreleased)
            {
                entityQuery = entityQuery.Where(r =>
                    (r as IBaseEntity).Released == true);
            }
            else
            if (!entityFilter.Released && entityFilter.Unreleased)
            {
                entityQuery = entityQuery.Where(r =>
                    (r as IBaseEntity).Released == false);
            }

            if (entityFilter.Deleted && !entityFilter.Undeleted)
            {
                entityQuery = entityQuery.Where(r =>
                    (r as IBaseEntity).Deleted == true);
            }
            else if (!entityFilter.Deleted && entityFilter.Undeleted)
            {
                entityQuery = entityQuery.Where(r =>
                    (r as IBaseEntity).Deleted == false);
            }

            return entityQuery;
        }
    }
}
