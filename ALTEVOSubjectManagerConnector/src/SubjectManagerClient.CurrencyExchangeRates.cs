/*
 * Wraps the server's currency exchange rate endpoints in create, delete, get, paged query and
 * update calls. Each call checks its arguments and the cancellation token first, builds a path
 * under ApiVersionPrefix, and logs the full address. It then awaits AddAuthenticationAndHeaders on
 * the unsent request and adds the accessLevel query argument. Delete treats a 404 response as a
 * result rather than an error. Get passes its acceptNotFound flag to both the request options and
 * GetSingleResultAsync.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.Extensions;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.SubjectManager.Connector.Options;
using ALTEVO.SubjectManager.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Model;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;
using System;
using System.Net;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.SubjectManager.Connector
{
    /// <summary>
    /// HTTP client for consuming SubjectManager API
    /// </summary>
    public partial class SubjectManagerClient : SecuredApiClientBase<SubjectManagerClientOptions, IConnectorTokenProvider>,
        ISubjectManagerClientContactEndpoint,
        ISubjectManagerClientContactGroupEndpoint,
        ISubjectManagerClientCurrencyEndpoint,
        ISubjectManagerClientCurrencyExchangeRateEndpoint,
        ISubjectManagerClientOrganizationRelationshipEndpoint,
        ISubjectManagerClientOrganizationRelationshipTypeEndpoint,
        ISubjectManagerClient
    {
        public async Task<CurrencyExchangeRateModel> CreateCurrencyExchangeRateAsync(DataAccessLevel accessLevel, CurrencyModelCreate model, CancellationToken ct)
        {
            // Argument and cancellation checks run before any HTTP work, so a bad call never
            // reaches the server.
            if (model == null) throw new ArgumentNullException("model");
            ct.ThrowIfCancellationRequested();
            var endpoint = ApiVersionPrefix + "/CurrencyExchangeRates";
            Logger.LogInformation($"Create Currency exchange rate on {CombineUri(endpoint)}");
            // The request is built unsent, passed through AddAuthenticationAndHeaders, and then
            // given the JSON body and the accessLevel query argument; As sends it and reads the
            // returned model.
            var request = (await AddAuthenticationAndHeaders(Client.PostAsync(endpoint), ct))
                    .WithBody(model).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct);
            CurrencyExchangeRateModel result = await request.As<CurrencyExchangeRateModel>();
            return result;
        }

        public async Task<bool> DeleteCurrencyExchangeRateAsync(DataAccessLevel accessLevel, string id, CancellationToken ct)
        {
            // A null or empty id is rejected, because an empty id would turn the path into the
            // collection path.
            if (string.IsNullOrEmpty(id)) throw new ArgumentNullException("id");
            ct.ThrowIfCancellationRequested();
            // Escaping keeps the id inside one path segment, so "a/b" is sent as "a%2Fb".
            var endpoint = ApiVersionPrefix + "/CurrencyExchangeRates/" + Uri.EscapeDataString(id);
            Logger.LogInformation($"Deleting Currency exchange rate on {CombineUri(endpoint)}");
            // HTTP errors are ignored here so that a failing status comes back as a response
            // message instead of an exception, which lets the 404 check below run.
            var request = (await AddAuthenticationAndHeaders(Client.DeleteAsync(endpoint), ct))
                        .WithOptions(ignoreHttpErrors: true)
                        .WithArgument("accessLevel", accessLevel).WithCancellationToken(ct);
            HttpStatusCode status;
            var httpResponse = await request.AsMessage();
            status = httpResponse.StatusCode;
            // A missing record gives false rather than an exception.
            if (status == HttpStatusCode.NotFound)
                return false;

            // Any other non-success status still throws through EnsureSuccessStatusCode, so true
            // means the server accepted the delete.
            httpResponse.EnsureSuccessStatusCode();
            return true;
        }

        public async Task<CurrencyExchangeRateModel> GetCurrencyExchangeRateAsync(DataAccessLevel accessLevel, string id, bool acceptNotFound, CancellationToken ct)
        {
            if (string.IsNullOrEmpty(id)) throw new ArgumentNullException("id");
            ct.ThrowIfCancellationRequested();
            var endpoint = ApiVersionPrefix + "/CurrencyExchangeRates/" + Uri.EscapeDataString(id);
            Logger.LogInformation($"Retrieving Currency exchange rate from {CombineUri(endpoint)}");
            // ignoreHttpErrors follows acceptNotFound, so error statuses reach
            // GetSingleResultAsync only when the caller allows a missing record.
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(endpoint), ct))
                    .WithArgument("accessLevel", accessLevel).WithOptions(ignoreHttpErrors: acceptNotFound)
                        .WithCancellationToken(ct);
            return await GetSingleResultAsync<CurrencyExchangeRateModel>(request, acceptNotFound, ct);
        }

        public async Task<CollectionResult<CurrencyExchangeRateModelSummary>> QueryCurrencyExchangeRateAsync(DataAccessLevel accessLevel,PagingFilter pagingFilter, CurrencyExchangeRateFilter filter, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            var endpoint = ApiVersionPrefix + "/CurrencyExchangeRates";
            Logger.LogInformation($"Retrieving Currency exchange rate from {CombineUri(endpoint)}");
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(endpoint), ct))
                    .WithArgument("accessLevel", accessLevel)
                        .WithCancellationToken(ct);
            // Both filters are optional, and a null one adds no query arguments. Offset and Limit
            // take their argument names from nameof, so renaming those properties changes the
            // query names.
            if (pagingFilter != null)
            {
                request = request.WithArgument(nameof(pagingFilter.Offset), pagingFilter.Offset);
                request = request.WithArgument(nameof(pagingFilter.Limit), pagingFilter.Limit);
            }
            if (filter != null)
            {
                // UpToLatestDate is cleared before WithArguments copies the filter's properties,
                // which keeps that property from being added in the generic format. It is then
                // written back so the caller's filter keeps its value.
                var upToLatestDate = filter.UpToLatestDate;
                filter.UpToLatestDate = null;
                request = request.WithArguments(filter);
                filter.UpToLatestDate = upToLatestDate;
                // The date is sent once, converted to UTC and written with the "o" round-trip
                // format, which gives an ISO 8601 string with fractional seconds.
                if (upToLatestDate != null)
                    request = request.WithArgument(nameof(filter.UpToLatestDate), upToLatestDate.Value.ToUniversalTime().ToString("o"));
            }
            // The collection is read directly, so any HTTP error status throws here.
            CollectionResult<CurrencyExchangeRateModelSummary> result = await request.As<CollectionResult<CurrencyExchangeRateModelSummary>>();
            return result;
        }

        public async Task<CurrencyExchangeRateModel> UpdateCurrencyExchangeRateAsync(DataAccessLevel accessLevel, string id, CurrencyModelUpdate model, CancellationToken ct)
        {
            // Update needs both an id for the path and a body. The model goes out by PUT to the
            // escaped id path, and the server's returned model is the result.
            if (string.IsNullOrEmpty(id)) throw new ArgumentNullException("id");
            if (model == null) throw new ArgumentNullException("model");
            ct.ThrowIfCancellationRequested();
            var endpoint = ApiVersionPrefix + "/CurrencyExchangeRates/" + Uri.EscapeDataString(id);
            Logger.LogInformation($"Update Currency exchange rate on {CombineUri(endpoint)}");
            var request = (await AddAuthenticationAndHeaders(Client.PutAsync(endpoint), ct))
                    .WithBody(model).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct);
            CurrencyExchangeRateModel result = await request.As<CurrencyExchangeRateModel>();
            return result;
        }
    }
}
