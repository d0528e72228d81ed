/*
 * Creates an offset PAK document by posting the given model as JSON with authentication, and
 * returns the model the API sends back.
 */
#pragma warning disable CS8632

using System;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.FenixAvaConnector.Contracts.AvaModels;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;

namespace ALTEVO.FenixAvaConnector.Client
{
    public partial class FenixAvaConnectorClient : SecuredApiClientBase<Options.FenixAvaConnectorClientOptions, Core.ApiConnector.IConnectorTokenProvider>, IFenixAvaConnectorClient
    {
        public virtual async Task<DocumentModel> CreateDocumentPakAsync(DocumentModel point, CancellationToken ct = default)
        {
            // A null model is rejected before the cancellation check or any logging.
            if (point == null)
                throw new ArgumentNullException(nameof(point));
            ct.ThrowIfCancellationRequested();

            string cUri = $"{ApiVersionPrefix}/Offsets/DocumentPak/Create";

            Logger.LogInformation($"Creating Offset Document PAK on {CombineUri(cUri)}");

            // The model is serialized as the request body, and nothing is sent until AsResponse is
            // awaited.
            IRequest request = (await AddAuthentication(Client.PostAsJsonAsync(cUri, point), ct))
                .WithCancellationToken(ct);

            var response = await request.AsResponse();

            // Any non-success status becomes an ApiException that carries the response body, so
            // the caller never gets a model from an error reply.
            if (!response.IsSuccessStatusCode)
            {
                var errorContent = await response.AsString();
                throw new ApiException(response, errorContent);
            }

            return await response.As<DocumentModel>();
        }

    }
}
