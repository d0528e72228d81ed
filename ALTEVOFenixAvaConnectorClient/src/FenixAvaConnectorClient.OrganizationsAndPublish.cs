/*
 * Calls the connector's HTTP API to read organizations and to publish document agenda types,
 * dispatches and documents. Each method first rejects an empty identifier where it takes one and
 * checks for cancellation. It then builds a path under ApiVersionPrefix, logs the combined URI and
 * wraps the request with AddAuthentication before sending it. Where a method checks the status
 * itself, a failed response has its body read as text and thrown as ApiException. Successful
 * bodies are deserialized into the contract models.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.FenixAvaConnector.Client.Options;
using ALTEVO.FenixAvaConnector.Contracts.AvaModels;
using ALTEVO.FenixAvaConnector.Contracts.FenixModels;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;
using System;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.FenixAvaConnector.Client
{
    /// <summary>
    /// Implementation of a Fenix ava connector API
    /// </summary>
    public partial class FenixAvaConnectorClient : SecuredApiClientBase<FenixAvaConnectorClientOptions, IConnectorTokenProvider>, IFenixAvaConnectorClient
    {
        /// <inheritdoc cref="IFenixAvaConnectorClient.GetOrganizationsAsync(decimal, PagingFilter, System.Threading.CancellationToken)"/>
        public async Task<IList<OrganizationModelSummary>> GetOrganizationsAsync(decimal fenixIco, PagingFilter pagingFilter, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();

            // The decimal ICO is converted to text and URI-escaped as a query value, so 12345678
            // yields "?fenixIco=12345678".
            var path = $"{this.ApiVersionPrefix}/Organizations/GetOrganizations?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

            this.Logger.LogInformation($"Retrieving organizations from {this.CombineUri(path)}");

            // Authentication is awaited first because AddAuthentication is asynchronous; the
            // paging filter and token are then chained onto the authenticated request.
            var request = (await this.AddAuthentication(this.Client.GetAsync(path), ct)).WithPagingFilter(pagingFilter)
                .WithCancellationToken(ct);

            var response = await request.AsResponse();

            if(!response.IsSuccessStatusCode)
            {
                var error = await response.AsString();
                throw new ApiException(response, error);
            }

            var result = await response.As<CollectionResult<OrganizationModelSummary>>();

            // A missing result or a null Items collection becomes an empty array, so callers get
            // an empty list instead of null.
            return result?.Items ?? Array.Empty<OrganizationModelSummary>();
        }

        /// <inheritdoc cref="IFenixAvaConnectorClient.GetOrganizationAsync(Guid, decimal, BaseEntityFilter, bool, CancellationToken)"/>
        public async Task<OrganizationModel?> GetOrganizationAsync(Guid recordId, decimal fenixIco, BaseEntityFilter? baseEntityFilter, bool acceptNotFound, CancellationToken ct)
        {
            // Guid.Empty is treated as a missing identifier and reported as ArgumentNullException
            // even though Guid is a value type.
            if (recordId == Guid.Empty)
                throw new ArgumentNullException(nameof(recordId));

            ct.ThrowIfCancellationRequested();

            // The record id is escaped into the path segment and the ICO into the query string.
            var path = $"{this.ApiVersionPrefix}/Organizations/{Uri.EscapeDataString(recordId.ToString())}?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

            this.Logger.LogInformation($"Retrieving organizations from {this.CombineUri(path)}");

            var request = (await this.AddAuthentication(this.Client.GetAsync(path), ct)).WithBaseEntityFilter(baseEntityFilter)
                .WithCancellationToken(ct);

            // Status handling, the acceptNotFound choice and deserialization are left to
            // GetSingleResultAsync rather than checked inline as in the other methods.
            return await this.GetSingleResultAsync<OrganizationModel>(request, acceptNotFound, ct);
        }

        /// <inheritdoc cref="IFenixAvaConnectorClient.PublishAvaDocumentTypesAsync(decimal, CancellationToken)"/>
        public async Task<CollectionResult<DocumentAgendaModel>> PublishAvaDocumentTypesAsync(decimal fenixIco, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();

            var path = $"{this.ApiVersionPrefix}/DocumentAgenda/Publish?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

            this.Logger.LogInformation($"Creating document agenda types on {this.CombineUri(path)}");

            // ignoreHttpErrors lets an error status reach the check below, so the thrown
            // ApiException can carry the response body text.
            var request = (await this.AddAuthentication(this.Client.PostAsync(path), ct)).WithOptions(ignoreHttpErrors: true)
                .WithCancellationToken(ct);

            var response = await request.AsResponse();

            if (!response.IsSuccessStatusCode)
            {
                var error = await response.AsString();
                throw new ApiException(response, error);
            }

            // The response is deserialized as a paged collection wrapper and returned as is,
            // without the empty fallback used for organizations.
            return await response.As<CollectionResult<DocumentAgendaModel>>();
        }

        /// <inheritdoc cref="IFenixAvaConnectorClient.PublishDispatchAsync(int, decimal, CancellationToken)"/>
        public async Task<bool?> PublishDispatchAsync(int idEssDocument, decimal fenixIco, CancellationToken ct)
        {
            // An id of zero is rejected as missing before any request is built.
            if (idEssDocument == default(int))
                throw new ArgumentNullException(nameof(idEssDocument));
            
            ct.ThrowIfCancellationRequested();

            // The integer id goes straight into the path without escaping; for example 42 gives
            // ".../Dispatches/42/Publish?fenixIco=...".
            var path = $"{this.ApiVersionPrefix}/Dispatches/{idEssDocument}/Publish?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

            this.Logger.LogInformation($"Publishing dispatch on {this.CombineUri(path)}");

            var request = (await this.AddAuthentication(this.Client.PostAsync(path), ct)).WithOptions(ignoreHttpErrors: true)
                .WithCancellationToken(ct);

            var response = await request.AsResponse();

            if (!response.IsSuccessStatusCode)
            {
                var error = await response.AsString();
                throw new ApiException(response, error);
            }

            // The body is read as a nullable boolean, so the return type allows null.
            return await response.As<bool?>();
        }

        /// <inheritdoc cref="IFenixAvaConnectorClient.PublishDocumentAsync(int, FenixDocumentPublishRequestModel, CancellationToken)"/>
        public async Task<DocumentModel> PublishDocumentAsync(int idEssDocument, FenixDocumentPublishRequestModel model, CancellationToken ct)
        {
            if (idEssDocument == default(int))
                throw new ArgumentNullException(nameof(idEssDocument));

            ct.ThrowIfCancellationRequested();

            // Unlike the other publish calls, no ICO is added to the query; this endpoint gets its
            // data from the request body.
            var path = $"{this.ApiVersionPrefix}/Documents/{idEssDocument}/Publish";

            this.Logger.LogInformation($"Publishing document on {this.CombineUri(path)}");

            // The model is serialized as the POST body, and ignoreHttpErrors again defers error
            // handling to the status check below.
            var request = (await this.AddAuthentication(this.Client.PostAsync(path), ct)).WithBody(model)
                .WithOptions(ignoreHttpErrors: true).WithCancellationToken(ct);

            var response = await request.AsResponse();

            if (!response.IsSuccessStatusCode)
            {
                var error = await response.AsString();
                throw new ApiException(response, error);
            }

            // The successful response is deserialized into the published document model.
            return await response.As<DocumentModel>();
        }
    }
}
