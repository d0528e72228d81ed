/*
 * Currency endpoints of SubjectManagerClient, built on Pathoschild's fluent HTTP client: two paged
 * collection reads, three single-item lookups and one update. Each method validates its arguments,
 * checks the cancellation token, builds a route under ApiVersionPrefix, logs the combined URI, and
 * awaits AddAuthenticationAndHeaders on the request before adding arguments. Every call sends
 * accessLevel as a query argument. Single-item lookups hand the request and acceptNotFound to
 * GetSingleResultAsync, while the collection and update calls deserialize the response directly
 * with As<T>.
 */
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;
using System;
using System.Net.Http;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.SubjectManager.Contracts.Model;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.Core.ApiConnector;
using ALTEVO.SubjectManager.Connector.Options;
using ALTEVO.Core.Multitenancy.Contracts;

namespace ALTEVO.SubjectManager.Connector
{
    public partial class SubjectManagerClient
    {
        /// <inheritdoc/>
        public async Task<CollectionResult<CurrencyModel>> GetCollectionAsync(DataAccessLevel accessLevel, PagingFilter pagingFilter, CancellationToken ct = default)
        {
            // Cancellation is checked before any URL is built, so an already-cancelled token
            // throws OperationCanceledException without logging or any network work.
            ct.ThrowIfCancellationRequested();
            // The export route is read as full CurrencyModel items, unlike the bare Currencies
            // route in GetSummaryCollectionAsync, which yields CurrencyModelSummary.
            var url = $"{this.ApiVersionPrefix}/Currencies/export";
            Logger.LogInformation($"Retrieving Currency from {this.CombineUri(url)}");
            // WithArgument adds a query-string argument named after the parameter, giving for
            // example ?accessLevel=... on the request.
            var request = (await this.AddAuthenticationAndHeaders(Client.GetAsync(url), ct))
                .WithArgument(nameof(accessLevel), accessLevel)
                .WithCancellationToken(ct);
            // With a null filter no Offset or Limit is sent at all; with Offset 20 and Limit 10
            // the query gains Offset=20&Limit=10.
            if (pagingFilter != null)
            {
                request = request.WithArgument(nameof(PagingFilter.Offset), pagingFilter.Offset);
                request = request.WithArgument(nameof(PagingFilter.Limit), pagingFilter.Limit);
            }
            // As<T> sends the request and deserializes the body; since ignoreHttpErrors is left at
            // its default, an error status throws here instead of producing a result.
            CollectionResult<CurrencyModel> result = await request.As<CollectionResult<CurrencyModel>>();

            return result;
        }

        /// <inheritdoc/>
        public async Task<CurrencyModel> GetSingleAsync(DataAccessLevel accessLevel, string id, bool acceptNotFound = false, CancellationToken ct = default)
        {
            // Both null and empty ids throw ArgumentNullException, because an empty segment would
            // leave the URL ending in Currencies/.
            if (string.IsNullOrEmpty(id))
                throw new ArgumentNullException(nameof(id));

            ct.ThrowIfCancellationRequested();

            // Escaping keeps characters such as '/' or '?' in the id from changing the path, so
            // "a/b" is sent as "a%2Fb".
            var url = $"{this.ApiVersionPrefix}/Currencies/{Uri.EscapeDataString(id)}";
            Logger.LogInformation($"Retrieving Currency from {this.CombineUri(url)}");
            var request = (await this.AddAuthenticationAndHeaders(Client.GetAsync(url), ct))
                .WithArgument(nameof(accessLevel), accessLevel)
                .WithOptions(ignoreHttpErrors: acceptNotFound)
                .WithCancellationToken(ct);
            // The same flag is passed on because, once ignoreHttpErrors is set, an error status is
            // no longer raised by the client itself.
            CurrencyModel result = await this.GetSingleResultAsync<CurrencyModel>(request, acceptNotFound, ct);

            return result;
        }
        /// <inheritdoc/>
        public async Task<CurrencyModel> GetSingleByNumberAsync(DataAccessLevel accessLevel, int number, bool acceptNotFound = false, CancellationToken ct = default)
        {
            // Zero and negative numbers are rejected before any request is made, so only values
            // from 1 upward reach the server.
            if (!(number > 0))
                throw new ArgumentOutOfRangeException(nameof(number));

            ct.ThrowIfCancellationRequested();

            // For a positive int, escaping changes nothing, so 42 is sent as byNumber/42.
            var url = $"{this.ApiVersionPrefix}/Currencies/byNumber/{Uri.EscapeDataString(number.ToString())}";
            Logger.LogInformation($"Retrieving Currency from {this.CombineUri(url)}");
            var request = (await this.AddAuthenticationAndHeaders(Client.GetAsync(url), ct))
                .WithArgument(nameof(accessLevel), accessLevel)
                .WithOptions(ignoreHttpErrors: acceptNotFound)
                .WithCancellationToken(ct);
            CurrencyModel result = await this.GetSingleResultAsync<CurrencyModel>(request, acceptNotFound, ct);

            return result;
        }
        /// <inheritdoc/>
        public async Task<CurrencyModel> GetSingleByCodeAsync(DataAccessLevel accessLevel, string code, bool acceptNotFound = false, CancellationToken ct = default)
        {
            // The code check follows the same null-or-empty rule as id, throwing
            // ArgumentNullException for both.
            if (string.IsNullOrEmpty(code))
                throw new ArgumentNullException(nameof(code));

            ct.ThrowIfCancellationRequested();

            var url = $"{this.ApiVersionPrefix}/Currencies/byCode/{Uri.EscapeDataString(code)}";
            Logger.LogInformation($"Retrieving Currency from {this.CombineUri(url)}");
            var request = (await this.AddAuthenticationAndHeaders(Client.GetAsync(url), ct))
                .WithArgument(nameof(accessLevel), accessLevel)
                .WithOptions(ignoreHttpErrors: acceptNotFound)
                .WithCancellationToken(ct);
            CurrencyModel result = await this.GetSingleResultAsync<CurrencyModel>(request, acceptNotFound, ct);

            return result;
        }

        /// <inheritdoc/>
        public async Task<CollectionResult<CurrencyModelSummary>> GetSummaryCollectionAsync(DataAccessLevel accessLevel, PagingFilter pagingFilter, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();
            // This route has no export suffix, and its response is read as summaries rather than
            // full models.
            var url = $"{this.ApiVersionPrefix}/Currencies";
            Logger.LogInformation($"Retrieving Currency from {this.CombineUri(url)}");
            var request = (await this.AddAuthenticationAndHeaders(Client.GetAsync(url), ct))
                .WithArgument(nameof(accessLevel), accessLevel)
                .WithCancellationToken(ct);
            if (pagingFilter != null)
            {
                request = request.WithArgument(nameof(PagingFilter.Offset), pagingFilter.Offset);
                request = request.WithArgument(nameof(PagingFilter.Limit), pagingFilter.Limit);
            }
            CollectionResult<CurrencyModelSummary> result = await request.As<CollectionResult<CurrencyModelSummary>>();

            return result;
        }

        /// <inheritdoc/>
        public async Task<CurrencyModel> UpdateAsync(DataAccessLevel accessLevel, string id, CurrencyModelUpdate model, CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(id))
                throw new ArgumentNullException(nameof(id));
            // The body is required as well, because a PUT without a model would have nothing to
            // send.
            if (model is null)
                throw new ArgumentNullException(nameof(model));

            ct.ThrowIfCancellationRequested();

            var url = $"{this.ApiVersionPrefix}/Currencies/{Uri.EscapeDataString(id)}";
            Logger.LogInformation($"Update Currency on {this.CombineUri(url)}");
            // WithBody serializes the model as the PUT body, and the reply is read as the updated
            // CurrencyModel.
            var request = (await this.AddAuthenticationAndHeaders(Client.PutAsync(url), ct))
                .WithBody(model)
                .WithArgument(nameof(accessLevel), accessLevel)
                .WithCancellationToken(ct);
            // No ignoreHttpErrors option is set here, so a failed update throws rather than
            // returning null.
            CurrencyModel result = await request.As<CurrencyModel>();

            return result;
        }
    }
}
