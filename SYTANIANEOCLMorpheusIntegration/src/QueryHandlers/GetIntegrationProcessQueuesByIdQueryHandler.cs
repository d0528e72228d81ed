/*
 * Looks up one integration process queue entry by id for a tenant. HandleAsync resolves the
 * read-only repository inside a scope that RunAsService opens for the query's tenant and trace id.
 * It returns the first matching entry, or NoData when there is none. ValidateAsync reports a
 * missing ProcessId and a missing or unresolvable TenantId together.
 */
using ALTEVO.Core.Processing;
using ALTEVO.IdentityProvider.Connector;
using ALTEVO.IdentityProvider.Contracts.Tenant;
using SYTANIA.NEO.CL.Morpheus.Core.Bases;
using SYTANIA.NEO.CL.Morpheus.Core.Clients;
using SYTANIA.NEO.CL.Morpheus.Core.Extensions;
using SYTANIA.NEO.CL.Morpheus.Integration.Entities;
using SYTANIA.NEO.CL.Morpheus.Integration.Queries;
using SYTANIA.NEO.CL.Morpheus.Integration.Repositories;
using SYTANIA.NEO.CL.Morpheus.Integration.Resources;
using Microsoft.Extensions.Logging;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Identity;
using Microsoft.Extensions.DependencyInjection;
using CoreMessages = SYTANIA.NEO.CL.Morpheus.Core.Resources.Messages;

namespace SYTANIA.NEO.CL.Morpheus.Integration.QueryHandlers
{
    public class GetIntegrationProcessQueuesByIdQueryHandler : BaseQueryHandler, IQueryHandler<GetIntegrationProcessQueuesByIdQuery, IntegrationProcessQueue>
    {
        public GetIntegrationProcessQueuesByIdQueryHandler(ILogger<GetIntegrationProcessQueuesByIdQueryHandler> logger, IRuntimeContext runtimeContext,
            IServiceClientHelper<IIdentityProviderClient> identityProviderClient, IServiceProvider serviceProvider) : base(logger)
        {
            RuntimeContext = runtimeContext;
            IdentityProviderClient = identityProviderClient;
            ServiceProvider = serviceProvider;
        }

        protected IRuntimeContext RuntimeContext { get; }
        protected IServiceClientHelper<IIdentityProviderClient> IdentityProviderClient { get; }
        protected IServiceProvider ServiceProvider { get; }

        /// <summary>
        /// The repository is resolved from the scope opened for query.TenantId, so the lookup
        /// covers only that tenant's entries.
        /// </summary>
        public Task<QueryResult<IntegrationProcessQueue>> HandleAsync(GetIntegrationProcessQueuesByIdQuery query, CancellationToken ct = default) =>
            ServiceProvider.RunAsService(async (scope, ct) =>
            {
                // Get filters by the predicate, which compares each entry's Id with ProcessId
                // using Equals.
                var integrationProcessQueueQueryable = scope.ScopeProvider.GetRequiredService<IIntegrationProcessQueueReadOnlyRepository>()
                    .Get(x => x.Id.Equals(query.ProcessId));

                // An empty match becomes NoData rather than an error, letting callers tell an
                // unknown id apart from a failed validation.
                if (!integrationProcessQueueQueryable.Any())
                    return QueryResult<IntegrationProcessQueue>.NoData;

                // If more than one entry shares the id, only the first one returned is used.
                return new QueryResult<IntegrationProcessQueue>(integrationProcessQueueQueryable.First());
            }, query.TenantId, RuntimeContext.Trace.TraceId, ct);

        /// <summary>
        /// The two checks run independently, so an empty ProcessId and an empty TenantId yield two
        /// errors; ProcessId is only checked for presence, and its existence is left to
        /// HandleAsync.
        /// </summary>
        public async Task<ValidationResult> ValidateAsync(GetIntegrationProcessQueuesByIdQuery query, CancellationToken ct = default)
        {
            var errors = new List<ValidationError>();

            if (string.IsNullOrEmpty(query.ProcessId))
            {
                errors.Add(new ValidationError(string.Format(CoreMessages.InvalidOrMissingProperty, "ProcessId"), new[] { "ProcessId" }));
            }

            if (string.IsNullOrEmpty(query.TenantId))
            {
                errors.Add(new ValidationError(string.Format(CoreMessages.InvalidOrMissingProperty, "TenantId"), new[] { "TenantId" }));
            }
            else
            {
                TenantModel2? tenant;
                // Any exception from the tenant lookup counts as an unknown tenant and produces
                // TenantIdInvalid instead of propagating.
                try
                {
                    tenant = await IdentityProviderClient.RunWithServiceIdentityAsync(() => IdentityProviderClient.Client.Tenants.GetTenantByIdAsync(query.TenantId, ct), query.TenantId, ct: ct);
                }
                catch (Exception)
                {
                    tenant = null;
                }

                if (tenant == null)
                {
                    errors.Add(new ValidationError(string.Format(Messages.TenantIdInvalid, "TenantId"), new[] { "TenantId" }));
                }
            }

            // An empty error list yields the shared successful result; otherwise every collected
            // error is returned at once.
            return errors.Any() ? new ValidationResult(errors) : ValidationResult.SuccessfulResult;
        }
    }
}
