/*
 * Creates and reads documents through authenticated HTTP calls to a versioned API path. Each
 * method checks cancellation, builds the path from ApiVersionPrefix, logs the combined URI, awaits
 * AddAuthentication on the request, then adds query arguments, options and the token. When
 * acceptNotFound is true, a 404 returns default instead of throwing. Any other non-success status
 * throws ApiException with the response body. A successful response is deserialized into
 * DocumentModel.
 */
#pragma warning disable CS8632

using System;
using System.Net;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.FenixAvaConnector.Contracts.AvaModels;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.FenixAvaConnector.Client
{
    public partial class FenixAvaConnectorClient : SecuredApiClientBase<Options.FenixAvaConnectorClientOptions, Core.ApiConnector.IConnectorTokenProvider>, IFenixAvaConnectorClient
    {

        /// <summary>
        /// Creates a document for recordId under fenixIco. acceptNotFound is passed through
        /// WithOptions and to the not-found assertion.
        /// </summary>
        public virtual async Task<DocumentModel> CreateDocumentAsync(Guid recordId, DocumentModel point, decimal fenixIco, bool acceptNotFound = false, CancellationToken ct = default)
        {
            // The null check runs before the cancellation check, so a missing document throws
            // ArgumentNullException even when the token is already cancelled.
            if (point == null)
                throw new ArgumentNullException(nameof(point));
            // Stopping here avoids logging and authentication work for an already cancelled call.
            ct.ThrowIfCancellationRequested();

            string cUri = $"{ApiVersionPrefix}/Documents/Create";

            Logger.LogInformation($"Creating Document on {CombineUri(cUri)}");

            // recordId and fenixIco travel as query arguments, while the document travels as the
            // JSON body.
            IRequest request = (await AddAuthentication(Client.PostAsJsonAsync(cUri, point), ct))
                .WithArgument("recordId", recordId.ToString())
                .WithArgument("fenixIco", fenixIco.ToString())
                .WithOptions(true, acceptNotFound)
                .WithCancellationToken(ct);

            var response = await request.AsResponse();

            // Runs before the status check, so it also inspects not-found responses.
            await AssertNotFoundByApiVersionMessage(response, acceptNotFound);

            // This is reached only if the assertion above did not throw, so a 404 with
            // acceptNotFound returns default without reading a body.
            if (acceptNotFound && response.Status == HttpStatusCode.NotFound)
                return default;

            if (!response.IsSuccessStatusCode)
            {
                // The body is read as text so the exception carries the server's error message.
                var errorContent = await response.AsString();
                throw new ApiException(response, errorContent);
            }

            
            // Deserialization happens only after a success status.
            return await response.As<DocumentModel>();
        }

        /// <summary>
        /// Reads one document selected by recordId, fenixIco and baseEntityFilter.
        /// </summary>
        public virtual async Task<DocumentModel> ReadDocumentAsync(Guid recordId, BaseEntityFilter baseEntityFilter, decimal fenixIco, bool acceptNotFound = false, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            string cUri = $"{ApiVersionPrefix}/Documents";

            Logger.LogInformation($"Retrieving Document from {CombineUri(cUri)}");

            IRequest request = (await AddAuthentication(Client.GetAsync(cUri), ct))
                .WithArgument(nameof(recordId), recordId.ToString())
                .WithArgument("fenixIco",fenixIco.ToString())
                .WithArgument(nameof(baseEntityFilter), baseEntityFilter)
                .WithOptions(true, acceptNotFound)
                .WithCancellationToken(ct);

            var response = await request.AsResponse();

            // Unlike create, this method runs no api-version not-found assertion, so
            // acceptNotFound alone decides whether a 404 throws or returns default.
            if (acceptNotFound && response.Status == HttpStatusCode.NotFound)
                return default;

            // Any other non-success status throws ApiException.
            if (!response.IsSuccessStatusCode)
            {
                // The server's error text is kept for ApiException, as in create.
                var errorContent = await response.AsString();
                throw new ApiException(response, errorContent);
            }

            return await response.As<DocumentModel>();
        }

    }

}
