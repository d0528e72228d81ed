/*
 * Returns the ids of the tenants listed by the identity provider. HandleAsync gets a tenant id
 * from the space owner client and uses it as the identity under which the tenant list is fetched
 * in a single page. It then maps each tenant to its Id. Validation accepts every request.
 */
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.Core.Processing;
using ALTEVO.IdentityProvider.Connector;
using SYTANIA.NEO.CL.Morpheus.Core.Bases;
using SYTANIA.NEO.CL.Morpheus.Core.Clients;
using SYTANIA.NEO.CL.Morpheus.Integration.Queries;
using SYTANIA.NEO.CL.Morpheus.Integration.Resources;
using Microsoft.Extensions.Logging;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;

namespace SYTANIA.NEO.CL.Morpheus.Integration.QueryHandlers
{
    public class GetAllTenantIdsQueryHandler : BaseQueryHandler, IQueryHandler<GetAllTenantIdsQuery, IList<string>>
    {
        public GetAllTenantIdsQueryHandler(ILogger<GetAllTenantIdsQueryHandler> logger,
            ISpaceOwnerClient spaceOwnerClient, IServiceClientHelper<IIdentityProviderClient> identityProviderClient) : base(logger)
        {
            SpaceOwnerClient = spaceOwnerClient;
            IdentityProviderClient = identityProviderClient;
        }

        protected ISpaceOwnerClient SpaceOwnerClient { get; }
        protected IServiceClientHelper<IIdentityProviderClient> IdentityProviderClient { get; }

        public async Task<QueryResult<IList<string>>> HandleAsync(GetAllTenantIdsQuery query, CancellationToken ct = default)
        {
            // A Limit of int.MaxValue asks for all tenants in one page, so no further pages are
            // requested.
            var pagingFilter = new PagingFilter
            {
                Limit = int.MaxValue
            };

            ALTEVO.Core.Paging.Contracts.CollectionResult<ALTEVO.IdentityProvider.Contracts.Tenant.TenantModel2> tenants;

            try
            {
                // This tenant id only sets the identity for the service call; GetTenantsAsync
                // receives only the paging filter, so the result is not narrowed by it.
                var tenantId = await SpaceOwnerClient.GetTenantIdAsync(ct);
                tenants = await IdentityProviderClient.RunWithServiceIdentityAsync(() => IdentityProviderClient.Client.Tenants.GetTenantsAsync(pagingFilter, ct), tenantId, ct: ct);


            }
            catch (Exception)
            {
                // A failure in either call yields an empty list instead of an error, so callers
                // cannot tell an outage apart from having no tenants.
                tenants = ALTEVO.Core.Paging.Contracts.CollectionResult<ALTEVO.IdentityProvider.Contracts.Tenant.TenantModel2>.Empty;
            }


            return new QueryResult<IList<string>>(tenants.Items.Select(x => x.Id).ToList());
        }

        /// <summary>
        /// The query has no parameters, so there is nothing to check.
        /// </summary>
        public Task<ValidationResult> ValidateAsync(GetAllTenantIdsQuery query, CancellationToken ct = default)
        {
            return ValidationResult.SuccessfulResultTask;
        }
    }
}
