/*
 * Narrows an entity query by organization. With no selected id, only entities without an
 * organization remain. With one id, those without an organization plus that organization's
 * entities remain.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Entities;

namespace SYTANIA.NEO.CL.Morpheus.Core.Extensions;

/// <summary>
/// Entity organization filter extensions.
/// </summary>
public static class EntityOrganizationExtensions
{
    /// <summary>
    /// Applies the organization filter.
    /// </summary>
    /// <typeparam name="TEntity"></typeparam>
    /// <param name="dataQuery"></param>
    /// <param name="selectedOrganizationIds"></param>
    /// <returns></returns>
    public static IQueryable<TEntity> ApplyOrganizationFilter<TEntity>(this IQueryable<TEntity> dataQuery,
                                                               IReadOnlyCollection<string> selectedOrganizationIds)
       where TEntity : IOrganizationEntity
    {
        // More than one selected id throws NotSupportedException, so callers must pass at most
        // one.
        switch (selectedOrganizationIds.Count)
        {
            case 0:
                return dataQuery.Where(r => r.OrganizationId == null);

            case 1:
                // Shared records with a null OrganizationId stay visible beside the selected
                // organization's; selecting "A" keeps null and "A" but drops "B".
                var orgId = selectedOrganizationIds.First();
                return dataQuery.Where(r => r.OrganizationId == null || r.OrganizationId == orgId);

            default:
                throw new NotSupportedException("Multiple selected organizations are not supported.");
        }
    }
}
