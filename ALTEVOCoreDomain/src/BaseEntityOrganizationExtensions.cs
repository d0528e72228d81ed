using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;

namespace ALTEVO.Core.Domain
{
    /// <summary>
    ///   Provides extension methods for IBaseEntityOrganization.
    /// </summary>
    public static class BaseEntityOrganizationExtensions
    {
        /// <summary>
        /// Applies the organization filter.
        /// </summary>
        /// <typeparam name="TEntity">The type of the entity.</typeparam>
        /// <param name="dataQuery">The data query.</param>
        /// <param name="selectedOrganizationIds">The selected organization identifiers.</param>
        /// <returns>A new query with the organization filter applied.</returns>
        public static IQueryable<TEntity> ApplyOrganizationFilter<TEntity>(this IQueryable<TEntity> dataQuery, IReadOnlyCollection<string> selectedOrganizationIds) where TEntity : IBaseEntityOrganization
        {
            // Records without an organization are always included; at most one selected
            // organization is supported.
            switch (selectedOrganizationIds.Count)
            {
                case 0:
                    // No selection: only records with no OrganizationId.
                    return dataQuery.Where((r) =>
                        (r as IBaseEntityOrganization).OrganizationId == default(string));
                case 1:
                    // One selection: records of that organization plus those with no organization.
                    var orgId = selectedOrganizationIds.First();
                    return dataQuery.Where((r) =>
                        (r as IBaseEntityOrganization).OrganizationId == default(string) ||
                        (r as IBaseEntityOrganization).OrganizationId == orgId);
                default:
                    // More than one selected organization throws rather than silently filtering.
                    throw new System.NotSupportedException("Multiple selected organizations are not supported.");
            }
        }
    }
}
