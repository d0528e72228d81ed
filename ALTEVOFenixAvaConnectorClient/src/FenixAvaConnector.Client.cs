/*
 * Fetches documents and files from a remote HTTP API. Each method rejects missing identifiers,
 * checks for cancellation, builds a relative URL under ApiVersionPrefix with escaped segments and
 * has AddAuthentication attach credentials before the GET is sent. The response is then either
 * read as a typed model or turned into an ApiException that carries the response body as text. The
 * single-item lookups can return null on a 404 when acceptNotFound is set. The list lookup unwraps
 * a paged collection.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.FenixAvaConnector.Client.Options;
using ALTEVO.FenixAvaConnector.Contracts.AvaModels;
using Microsoft.Extensions.Options;
using Microsoft.Extensions.Logging;
using System;
using System.Net;
using System.Threading;
using System.Threading.Tasks;
using System.Collections.Generic;
using Pathoschild.Http.Client;
using ALTEVO.Core.Domain.Contracts;

namespace ALTEVO.FenixAvaConnector.Client
{
    public partial class FenixAvaConnectorClient : SecuredApiClientBase<FenixAvaConnectorClientOptions, IConnectorTokenProvider>, IFenixAvaConnectorClient
    {
        public async Task<DocumentModel> GetDocumentAsync(Guid recordId, BaseEntityFilter baseEntityFilter, decimal fenixIco, bool acceptNotFound = false, CancellationToken ct = default)
        {
            // Guid.Empty cannot name a record, so the call fails before any authentication or
            // network work.
            if (recordId == Guid.Empty) throw new ArgumentNullException(nameof(recordId));
            // Checking here means a call that is already cancelled sends nothing and obtains no
            // credentials.
            ct.ThrowIfCancellationRequested();

            // For example, fenixIco 12345 gives
            // "{ApiVersionPrefix}/Documents/{recordId}?fenixIco=12345". Both values are escaped
            // before they go into the URL.
            var request = $"{ApiVersionPrefix}/Documents/{Uri.EscapeDataString(recordId.ToString())}?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";
            Logger.LogInformation($"Retrieving documents from {CombineUri(request)}");
            // The filter and token are applied to the authenticated request, and AsResponse below
            // sends it.
            var apiRequest = (await AddAuthentication(Client.GetAsync(request), ct))
                .WithBaseEntityFilter(baseEntityFilter)
                .WithCancellationToken(ct);
            // ignoreHttpErrors makes error statuses come back as a response instead of an
            // exception, so the checks below can handle 404 and other failures themselves.
            var response = await apiRequest
                .WithOptions(ignoreHttpErrors: true)
                .AsResponse();

            // Only a 404 with acceptNotFound set gives null. A 404 without the flag, and every
            // other failure, falls through to the exception.
            if (acceptNotFound && response.Status == HttpStatusCode.NotFound)
                return null;

            if (!response.IsSuccessStatusCode)
            {
                // The body is read as text so the ApiException carries the server's own error
                // message.
                var error = await response.AsString();
                throw new ApiException(response, error);
            }

            // The checked response builds the typed result; the request is not sent again.
            return await response.As<DocumentModel>();
        }

        public async Task<string> GetEssDocumentAsync(int idEssDocument, CancellationToken ct = default)
        {
            // Only 0 is rejected here. Negative ids still reach the server.
            if (idEssDocument == default) throw new ArgumentNullException(nameof(idEssDocument));
            ct.ThrowIfCancellationRequested();

            // Unlike the other lookups, this one sends no fenixIco and takes no acceptNotFound
            // option. Any failure, including 404, throws.
            var request = $"{ApiVersionPrefix}/Documents/{Uri.EscapeDataString(idEssDocument.ToString())}/ReferenceNumber";

            var response = await (await AddAuthentication
                (Client.GetAsync(request), ct))
                .WithOptions(ignoreHttpErrors: true)
                .WithCancellationToken(ct)
                .AsResponse();

            if (!response.IsSuccessStatusCode)
            {
                var error = await response.AsString();
                throw new ApiException(response, error);
            }

            return await response.As<string>();
        }

        public async Task<IList<DocumentModelSummary>> GetDocumentsAsync(decimal fenixIco, PagingFilter pagingFilter, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            // Paging is applied by WithPagingFilter on the request, not written into this query
            // string.
            var request = $"{ApiVersionPrefix}/Documents/GetDocuments?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";
            Logger.LogInformation($"Retrieving documents from {CombineUri(request)}");
            var response = await (await AddAuthentication(Client.GetAsync(request), ct))
                .WithPagingFilter(pagingFilter)
                .WithCancellationToken(ct)
                .AsResponse();

            if (!response.IsSuccessStatusCode)
            {
                var error = await response.AsString();
                throw new ApiException(response, error);
            }

            var collection = await response.As<Core.Paging.Contracts.CollectionResult<DocumentModelSummary>>();

            // A null collection or null Items becomes an empty array, so callers get a list rather
            // than null.
            return collection?.Items ?? Array.Empty<DocumentModelSummary>();
        }

        public async Task<ExternalFileModel> GetExternalFileAsync(int idFenixEssSoubor, decimal fenixIco, bool acceptNotFound = false, CancellationToken ct = default)
        {
            // Only 0 is rejected, as with the document id above.
            if (idFenixEssSoubor == default) throw new ArgumentNullException(nameof(idFenixEssSoubor));
            ct.ThrowIfCancellationRequested();

            var request = $"{ApiVersionPrefix}/Files/GetExternalById/{Uri.EscapeDataString(idFenixEssSoubor.ToString())}?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";
            Logger.LogInformation($"Retrieving file from {CombineUri(request)}");
            var apiRequest = (await AddAuthentication(Client.GetAsync(request), ct))
                .WithCancellationToken(ct);
            var response = await apiRequest
                .WithOptions(ignoreHttpErrors: true)
                .AsResponse();

            if (acceptNotFound && response.Status == HttpStatusCode.NotFound)
                return null;

            if (!response.IsSuccessStatusCode)
            {
                var error = await response.AsString();
                throw new ApiException(response, error);
            }

            return await response.As<ExternalFileModel>();
        }

        public async Task<FileModel> GetInternalFileAsync(string externalId, decimal fenixIco, bool acceptNotFound = false, CancellationToken ct = default)
        {
            // Null and "" are rejected. A whitespace-only id still goes through to the request.
            if (string.IsNullOrEmpty(externalId)) throw new ArgumentNullException(nameof(externalId));
            ct.ThrowIfCancellationRequested();

            // The id goes into the path only after Base64Encode, and that result is escaped again
            // before it is placed in the URL.
            var request = $"{ApiVersionPrefix}/Files/{Uri.EscapeDataString(Base64Encode(externalId))}?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";
            Logger.LogInformation($"Retrieving file from {CombineUri(request)}");
            var apiRequest = (await AddAuthentication(Client.GetAsync(request), ct))
                .WithCancellationToken(ct);
            var response = await apiRequest
                .WithOptions(ignoreHttpErrors: true)
                .AsResponse();

            // The not-found rule matches the other single-item lookups: null is returned only when
            // the caller opts in and the status is 404.
            if (acceptNotFound && response.Status == HttpStatusCode.NotFound)
                return null;

            if (!response.IsSuccessStatusCode)
            {
                var error = await response.AsString();
                throw new ApiException(response, error);
            }

            return await response.As<FileModel>();
        }
    }
}
