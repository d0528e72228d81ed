/*
 * Returns a filtered, sorted page of one tenant's integration process queue entries. HandleAsync
 * resolves the read-only repository inside a scope that RunAsService opens for the query's tenant
 * and trace id. It then narrows the sequence by each filter value that is set, orders it, and
 * returns the total match count together with one page of items. ValidateAsync separately requires
 * a tenant id that the identity provider can resolve.
 */
using ALTEVO.Core.Paging.Contracts;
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
    public class GetAllIntegrationProcessQueuesQueryHandler : BaseQueryHandler, IQueryHandler<GetAllIntegrationProcessQueuesQuery, CollectionResult<IntegrationProcessQueue>>
    {
        public GetAllIntegrationProcessQueuesQueryHandler(ILogger<GetAllIntegrationProcessQueuesQueryHandler> logger, IRuntimeContext runtimeContext,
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
        /// RunAsService passes the scope and a cancellation token to the lambda; the repository is
        /// resolved from scope.ScopeProvider so that it belongs to the scope opened for
        /// query.TenantId.
        /// </summary>
        public Task<QueryResult<CollectionResult<IntegrationProcessQueue>>> HandleAsync(GetAllIntegrationProcessQueuesQuery query, CancellationToken ct = default) =>
            ServiceProvider.RunAsService(async (scope, ct) =>
            {
                // The filters below are chained onto this sequence one at a time, and each applies
                // only when its value is set, so a filter with nothing set returns every entry.
                var processQueueQueryable = scope.ScopeProvider.GetRequiredService<IIntegrationProcessQueueReadOnlyRepository>().GetAll();

                // This tests the unfiltered collection, so NoData means the tenant has no entries
                // at all; when the filters exclude everything, the result is an empty page with
                // TotalCount 0.
                if (!processQueueQueryable.Any())
                    return QueryResult<CollectionResult<IntegrationProcessQueue>>.NoData;

                if (!string.IsNullOrEmpty(query.Filter.Type))
                {
                    // string.Contains checks whether the entry's Type is a substring of the filter
                    // text, so the filter "A,B" matches Type "A", "B" and also "A,B".
                    processQueueQueryable = processQueueQueryable.Where(x => query.Filter.Type.Contains(x.Type));
                }

                if (!string.IsNullOrEmpty(query.Filter.ContractorInfoSource))
                {
                    processQueueQueryable = processQueueQueryable.Where(x => query.Filter.ContractorInfoSource.Contains(x.ContractorInfo.Source));
                }

                if (!string.IsNullOrEmpty(query.Filter.IntegrationExecutionResultStatus))
                {
                    // Whenever this filter is set, entries without an IntegrationExecutionResult
                    // are dropped; the remaining statuses are matched with the same substring
                    // test.
                    processQueueQueryable = processQueueQueryable.Where(x => x.IntegrationExecutionResult != null
                    && query.Filter.IntegrationExecutionResultStatus.Contains(x.IntegrationExecutionResult.Status));
                }

                if (!string.IsNullOrEmpty(query.Filter.States))
                {
                    // Unlike the filters above, States is split into exact values: "a, ,b" becomes
                    // ["a","b"], and a State must equal one of them; a value made only of commas
                    // matches nothing.
                    string[] states = query.Filter.States.Split(',',
                        StringSplitOptions.RemoveEmptyEntries
                        | StringSplitOptions.TrimEntries);

                    processQueueQueryable = processQueueQueryable.Where(x => states.Contains(x.State));
                }

                if (query.Filter.TotalTimeLongFrom != null)
                {
                    // The bound is inclusive: with TotalTimeLongFrom 500, an entry with
                    // TotalTimeLong 500 is kept and one with 499 is dropped.
                    processQueueQueryable = processQueueQueryable.Where(x => x.TotalTimeLong >= query.Filter.TotalTimeLongFrom);
                }

                // true keeps only entries that have a FinishedOn value, false keeps only those
                // without one, and null applies no filter.
                if (query.Filter.IsFinishedOn != null)
                {
                    if ((bool)query.Filter.IsFinishedOn)
                    {
                        processQueueQueryable = processQueueQueryable.Where(x => x.FinishedOn != null);
                    }
                    else
                    {
                        processQueueQueryable = processQueueQueryable.Where(x => x.FinishedOn == null);
                    }
                }

                if (!string.IsNullOrEmpty(query.SortingModel.SortBy))
                {
                    // The property expression is looked up from the SortBy name; if it is null, or
                    // Direction is neither exactly "desc" nor exactly "asc", no ordering is
                    // applied.
                    var parameterExp = SortingLinqExtensions.GetPropertyExpression<IntegrationProcessQueue>(Logger, query.SortingModel.SortBy, true);

                    if (query.SortingModel.Direction == "desc" && parameterExp != null)
                    {
                        // The second OrderByDescending starts a new ordering rather than acting as
                        // a ThenBy, so the chosen property becomes the primary sort key.
                        processQueueQueryable = processQueueQueryable.OrderByDescending(x => x.ModifiedOn).OrderByDescending(parameterExp);
                    }
                    else if (query.SortingModel.Direction == "asc" && parameterExp != null)
                    {
                        processQueueQueryable = processQueueQueryable.OrderByDescending(x => x.ModifiedOn).OrderBy(parameterExp);
                    }
                }

                // The default order puts the newest ModifiedOn first, but only when SortBy is
                // null; an empty SortBy skips both branches and applies no ordering.
                if (query.SortingModel.SortBy == null)
                    processQueueQueryable = processQueueQueryable.OrderByDescending(x => x.ModifiedOn);

                // TotalCount counts every filtered match before paging, while Items holds only the
                // window: Offset 20 with Limit 10 returns matches 21 to 30.
                return new QueryResult<CollectionResult<IntegrationProcessQueue>>(new CollectionResult<IntegrationProcessQueue>()
                {
                    TotalCount = processQueueQueryable.Count(),
                    Items = processQueueQueryable.Skip(query.PagingFilter.Offset).Take(query.PagingFilter.Limit).ToList()
                });
            }, query.TenantId, RuntimeContext.Trace.TraceId, ct);

        /// <summary>
        /// Errors are collected rather than returned at the first one; when TenantId is missing,
        /// the identity provider is not called.
        /// </summary>
        public async Task<ValidationResult> ValidateAsync(GetAllIntegrationProcessQueuesQuery query, CancellationToken ct = default)
        {
            var errors = new List<ValidationError>();

            if (string.IsNullOrEmpty(query.TenantId))
            {
                errors.Add(new ValidationError(string.Format(CoreMessages.InvalidOrMissingProperty, "TenantId"), new[] { "TenantId" }));
            }
            else
            {
                TenantModel2? tenant;
                // A lookup that throws is treated like one that returns null, so an unreachable
                // identity provider reports the tenant id as invalid instead of failing.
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

            return errors.Any() ? new ValidationResult(errors) : ValidationResult.SuccessfulResult;
        }
    }
}
