/*
 * Sends authenticated HTTP requests to the subject manager service to list supplier relationships,
 * update a relationship or its federation data, and create or delete relationship types. Each
 * method checks its arguments and the cancellation token, builds a path under ApiVersionPrefix,
 * and logs the combined URI. It then passes the request from the shared Client through
 * AddAuthenticationAndHeaders before adding query arguments and the token. Every call sends
 * accessLevel as a query argument, and only deletion inspects the raw response status itself.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.HealthChecks;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.SubjectManager.Connector.Options;
using ALTEVO.SubjectManager.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Model;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;
using System;
using System.Net;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.SubjectManager.Connector
{
    public partial class SubjectManagerClient : SecuredApiClientBase<SubjectManagerClientOptions, Core.ApiConnector.IConnectorTokenProvider>,
        ISubjectManagerClientContactEndpoint,
        ISubjectManagerClientContactGroupEndpoint,
        ISubjectManagerClientCurrencyEndpoint,
        ISubjectManagerClientCurrencyExchangeRateEndpoint,
        ISubjectManagerClientOrganizationRelationshipEndpoint,
        ISubjectManagerClientOrganizationRelationshipTypeEndpoint,
        ISubjectManagerClient
    {
        /// <summary>
        /// Lists supplier relationships, always sending the paging filter as query arguments and
        /// adding the relationship filter and the base entity filter only when they are not null.
        /// </summary>
        public async Task<CollectionResult<OrganizationRelationshipModel>> GetRelationshipsSuppliersAsync(PagingFilter pagingFilter, DataAccessLevel accessLevel,
            OrganizationRelationshipSupplierFilter? filter, BaseEntityFilter? baseEntityFilter, CancellationToken ct)
        {
            // Throws before any authentication work or network call if the caller has already
            // cancelled.
            ct.ThrowIfCancellationRequested();

            string UriTemplateString = $"{this.ApiVersionPrefix}/OrganizationRelationships/suppliers";

            this.Logger.LogInformation($"Retrieving Organization suppliers relationships from {this.CombineUri(UriTemplateString)}");

            // Authentication and headers are applied to the bare GET before the token and query
            // arguments are attached to the returned request.
            var preRequest = await this.AddAuthenticationAndHeaders(this.Client.GetAsync(UriTemplateString), ct);
            var request = preRequest.WithCancellationToken(ct);
            preRequest = null;

            request = request.WithArguments(pagingFilter);

            if (filter is not null)
            {
                // ModifiedFrom is cleared while the filter is turned into arguments, so only the
                // explicit value below is sent for it, and is then put back so the caller's filter
                // object ends unchanged.
                DateTime? modifiedFrom = filter.ModifiedFrom;
                filter.ModifiedFrom = null;
                request = request.WithArguments(filter);
                filter.ModifiedFrom = modifiedFrom;

                if (modifiedFrom.HasValue)
                {
                    // Sent as a UTC round-trip string; for example, a local 10:00 in a UTC+2 zone
                    // goes out as 08:00 with a trailing Z and seven fractional digits.
                    request = request.WithArgument("modifiedFrom", modifiedFrom.Value.ToUniversalTime().ToString("o"));
                }

                modifiedFrom = null;
            }

            if (baseEntityFilter is not null)
            {
                request = request.WithArguments(baseEntityFilter);
            }

            // Like the update and create calls, this request carries the caller's accessLevel
            // argument.
            request = request.WithArgument("accessLevel", accessLevel);
            // Deserializes the response body into a paged collection result.
            var result = await request.As<CollectionResult<OrganizationRelationshipModel>>();

            return result;
        }

        /// <summary>
        /// Replaces a relationship with the given update model, sent as the request body; an empty
        /// id is rejected like a null one.
        /// </summary>
        public async Task<OrganizationRelationshipModel> UpdateRelationshipAsync(string relationshipId, DataAccessLevel accessLevel, OrganizationRelationshipModelUpdate model, CancellationToken ct)
        {
            if (string.IsNullOrEmpty(relationshipId))
                throw new ArgumentNullException(nameof(relationshipId));
            if (model is null)
                throw new ArgumentNullException(nameof(model));

            ct.ThrowIfCancellationRequested();

            // Escaping keeps the id as one path segment, so "a/b" is sent as "a%2Fb" rather than
            // adding a level to the route.
            string UriTemplateString = $"{this.ApiVersionPrefix}/OrganizationRelationships/{Uri.EscapeDataString(relationshipId)}";

            this.Logger.LogInformation($"Update Organization relationship on {this.CombineUri(UriTemplateString)}");

            var preRequest = await this.AddAuthenticationAndHeaders(this.Client.PutAsync(UriTemplateString), ct);

            var request = preRequest
               .WithBody(model)
               .WithArgument("accessLevel", accessLevel)
               .WithCancellationToken(ct);

            preRequest = null;

            var result = await request.As<OrganizationRelationshipModel>();

            return result;
        }

        /// <summary>
        /// Updates a relationship's federation data with no request body; both the relationship id
        /// and the partner tenant id are required and non-empty, and the tenant id travels as a
        /// query argument.
        /// </summary>
        public async Task<OrganizationRelationshipModel> UpdateRelationshipFederationAsync(string relationshipId, DataAccessLevel accessLevel, string solutionPartnerTenantId, CancellationToken ct)
        {
            if (string.IsNullOrEmpty(relationshipId))
                throw new ArgumentNullException(nameof(relationshipId));
            if (string.IsNullOrEmpty(solutionPartnerTenantId))
                throw new ArgumentNullException(nameof(solutionPartnerTenantId));

            ct.ThrowIfCancellationRequested();

            string UriTemplateString = $"{this.ApiVersionPrefix}/OrganizationRelationships/federation/{Uri.EscapeDataString(relationshipId)}";

            this.Logger.LogInformation(
                $"Update Organization relationship standard federation data on {this.CombineUri(UriTemplateString)}");

            var preRequest = await this.AddAuthenticationAndHeaders(this.Client.PutAsync(UriTemplateString), ct);

            var request = preRequest
               .WithArgument("accessLevel", accessLevel)
               .WithArgument("solutionPartnerTenantId", solutionPartnerTenantId)
               .WithCancellationToken(ct);

            preRequest = null;

            var result = await request.As<OrganizationRelationshipModel>();

            return result;
        }

        /// <summary>
        /// Creates a relationship type by posting the model as the body and returns the model the
        /// service sends back.
        /// </summary>
        public async Task<OrganizationRelationshipTypeModel> CreateRelationshipTypeAsync(DataAccessLevel accessLevel, OrganizationRelationshipTypeModelCreate model, CancellationToken ct)
        {
            if (model is null)
                throw new ArgumentNullException(nameof(model));

            ct.ThrowIfCancellationRequested();

            string UriTemplateString = $"{this.ApiVersionPrefix}/OrganizationRelationshipTypes";

            this.Logger.LogInformation($"Create Organization relationship type on {this.CombineUri(UriTemplateString)}");

            var preRequest = await this.AddAuthenticationAndHeaders(this.Client.PostAsync(UriTemplateString), ct);

            var request = preRequest
               .WithBody(model)
               .WithArgument("accessLevel", accessLevel)
               .WithCancellationToken(ct);

            preRequest = null;

            var result = await request.As<OrganizationRelationshipTypeModel>();

            return result;
        }

        /// <summary>
        /// Deletes a relationship type and reports whether it existed; the access level comes
        /// before the id here, unlike the update methods.
        /// </summary>
        public async Task<bool> DeleteRelationshipTypeAsync(DataAccessLevel accessLevel, string id, CancellationToken ct)
        {
            if (string.IsNullOrEmpty(id))
                throw new ArgumentNullException(nameof(id));

            ct.ThrowIfCancellationRequested();

            string UriTemplateString = $"{this.ApiVersionPrefix}/OrganizationRelationshipTypes/{Uri.EscapeDataString(id)}";

            this.Logger.LogInformation($"Deleting Organization relationship type on {this.CombineUri(UriTemplateString)}");

            var preRequest = await this.AddAuthenticationAndHeaders(this.Client.DeleteAsync(UriTemplateString), ct);

            // With HTTP errors ignored, the awaited message is returned for any status, so the
            // status can be checked below.
            var request = preRequest
               .WithOptions(ignoreHttpErrors: true)
               .WithArgument("accessLevel", accessLevel)
               .WithCancellationToken(ct);

            preRequest = null;

            var response = await request.AsMessage();

            var status = response.StatusCode;
            // A 404 is treated as "nothing to delete" and yields false instead of an exception.
            if (status == HttpStatusCode.NotFound)
                return false;

            // Any other failure status throws here, so true is returned only for a success status.
            response.EnsureSuccessStatusCode();
            return true;
        }
    }
}
