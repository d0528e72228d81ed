/*
 * Files one document into one folder for the given fenixIco by sending an authenticated POST to
 * the connector service, then returns the parsed result. The request is built, authenticated and
 * sent in sequence, and any non-success status becomes an ApiException.
 */
using ALTEVO.Core.Domain.Contracts;
using Microsoft.Extensions.Logging;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.FenixAvaConnector.Client.Options;
using ALTEVO.FenixAvaConnector.Contracts.AvaModels;
using Pathoschild.Http.Client;
using System;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Runtime.CompilerServices;
using System.Threading;
using System.Threading.Tasks;
using Microsoft.Extensions.Options;
using ALTEVO.Core.ApiConnector;
using ALTEVO.FenixAvaConnector.Contracts.FenixModels;

namespace ALTEVO.FenixAvaConnector.Client
{
    /// <summary>
    /// FenixAva klient
    /// </summary>
    public partial class FenixAvaConnectorClient: SecuredApiClientBase<FenixAvaConnectorClientOptions, IConnectorTokenProvider>, IFenixAvaConnectorClient
    {
        public async Task<DocumentPutInFolderModelResult> PutDocumentInFolder(int idEssDocument, int idEssFolder, decimal fenixIco, CancellationToken ct = default)
        {
            // Zero counts as a missing id for either argument, so no request is sent; negative ids
            // are not checked here.
            if (idEssDocument == 0)
                throw new ArgumentNullException(nameof(idEssDocument));
            if (idEssFolder == 0)
                throw new ArgumentNullException(nameof(idEssFolder));

            ct.ThrowIfCancellationRequested();


            // For document 12, folder 7 and fenixIco 4567, this builds
            // "{ApiVersionPrefix}/Documents/12/PutInFolder/7?fenixIco=4567".
            var path = $"{ApiVersionPrefix}/Documents/{Uri.EscapeDataString(idEssDocument.ToString())}/PutInFolder/{Uri.EscapeDataString(idEssFolder.ToString())}?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";
            Logger.LogInformation($"Putting documents in folder on {CombineUri(path)}");
            var amRequest = await AddAuthentication(Client.PostAsync(path), ct);

            // Allowing any HTTP status keeps the client library from throwing on errors, so the
            // status check below can throw an ApiException that carries the response body.
            var request = amRequest
                .WithOptions(allowAnyHttpStatus: true)
                .WithCancellationToken(ct);

            var response = await request.AsResponse();
            if (!response.IsSuccessStatusCode)
            {
                var content = await response.AsString();
                throw new ApiException(response, content);
            }

            var result = await response.As<DocumentPutInFolderModelResult>();
            return result;
        }
    }
}
