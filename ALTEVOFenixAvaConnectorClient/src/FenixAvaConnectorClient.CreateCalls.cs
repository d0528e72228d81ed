/*
 * Each method publishes one kind of record by sending an authenticated POST to a publish endpoint
 * under the inherited ApiVersionPrefix. Every call follows the same path: stop early if cancelled,
 * build and log the URL, let AddAuthentication decorate the request, then send it with status-code
 * exceptions turned off. A non-success response is turned into an ApiException carrying the
 * response body as text. A success response is deserialized into the model the method returns.
 */
using ALTEVO.Core.Paging.Contracts;
using System;
using System.Threading.Tasks;
using ALTEVO.FenixAvaConnector.Contracts.AvaModels;
using ALTEVO.FenixAvaConnector.Contracts.FenixModels;
using ALTEVO.FenixAvaConnector.Client.Options;
using ALTEVO.Core.ApiConnector;
using Microsoft.Extensions.Options;
using Microsoft.Extensions.Logging;
using System.Threading;
using Pathoschild.Http.Client;

namespace ALTEVO.FenixAvaConnector.Client
{
    public partial class FenixAvaConnectorClient : SecuredApiClientBase<FenixAvaConnectorClientOptions, IConnectorTokenProvider>, IFenixAvaConnectorClient
    {
        public async Task<DocumentModel> CreateDocumentAsync(int idEssDocument, FenixDocumentPublishRequestModel model, CancellationToken ct = default)
        {
            // An id of 0, the default for int, is rejected with ArgumentNullException before any
            // logging or network call.
            if (idEssDocument == default) throw new ArgumentNullException(nameof(idEssDocument));

            // Checking before path building and authentication means an already cancelled token
            // sends no request at all.
            ct.ThrowIfCancellationRequested();

            // For id 42 the path becomes {ApiVersionPrefix}/Documents/42/Publish; escaping leaves
            // an int's digits unchanged.
            var path = $"{ApiVersionPrefix}/Documents/{Uri.EscapeDataString(idEssDocument.ToString())}/Publish";
            Logger.LogInformation($"Creating documents on {CombineUri(path)}");

            // With ignoreStatusCode the client returns failing responses instead of throwing, so
            // the check below can read the error body itself.
            var request = (await AddAuthentication(Client.PostAsync(path), ct))
                       .WithBody(model)
                       .WithOptions(ignoreStatusCode: true)
                       .WithCancellationToken(ct);

            var response = await request.AsResponse();

            if (!response.IsSuccessStatusCode)
            {
                // The raw body text is kept as the exception message so the server's error detail
                // reaches the caller.
                var message = await response.AsString();
                throw new ApiException(response, message);
            }

            // Deserialization into DocumentModel is reached only after a success status.
            return await response.As<DocumentModel>();
        }

        public async Task<CollectionResult<DocumentStateModel>> CreateDocumentStateAsync(decimal fenixIco, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            // fenixIco travels as a query value, so 12345678 yields ?fenixIco=12345678, and this
            // POST sends no body.
            var path = $"{ApiVersionPrefix}/DocumentState/Publish?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";
            Logger.LogInformation($"Creating document state types on {CombineUri(path)}");

            var request = (await AddAuthentication(Client.PostAsync(path), ct))
                       .WithOptions(ignoreStatusCode: true)
                       .WithCancellationToken(ct);

            var response = await request.AsResponse();

            if (!response.IsSuccessStatusCode)
            {
                var message = await response.AsString();
                throw new ApiException(response, message);
            }

            return await response.As<CollectionResult<DocumentStateModel>>();
        }

        public async Task<FileModel> CreateFileAsync(int idFenixEssSoubor, FenixSouborPublishRequestModel model, CancellationToken ct = default)
        {
            // A zero id is rejected in the same way as in CreateDocumentAsync.
            if (idFenixEssSoubor == default) throw new ArgumentNullException(nameof(idFenixEssSoubor));

            ct.ThrowIfCancellationRequested();

            var path = $"{ApiVersionPrefix}/Files/{Uri.EscapeDataString(idFenixEssSoubor.ToString())}/PublishEss";
            Logger.LogInformation($"Creating files on {CombineUri(path)}");

            // Unlike the folder, state and legal form calls, this request sends model as its body
            // to the PublishEss endpoint.
            var request = (await AddAuthentication(Client.PostAsync(path), ct))
                       .WithOptions(ignoreStatusCode: true)
                       .WithBody(model)
                       .WithCancellationToken(ct);

            var response = await request.AsResponse();

            if (!response.IsSuccessStatusCode)
            {
                var message = await response.AsString();
                throw new ApiException(response, message);
            }

            return await response.As<FileModel>();
        }

        public async Task<FolderModel> CreateFolderAsync(decimal fenixIco, int idEssFolder, CancellationToken ct = default)
        {
            if (idEssFolder == default) throw new ArgumentNullException(nameof(idEssFolder));

            ct.ThrowIfCancellationRequested();

            // idEssFolder is placed in the path unescaped, since an int's text holds only digits
            // and a sign, while fenixIco is escaped into the query.
            var path = $"{ApiVersionPrefix}/Folders/{idEssFolder}/Publish?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";
            Logger.LogInformation($"Publishing folder on {CombineUri(path)}");

            var request = (await AddAuthentication(Client.PostAsync(path), ct))
                       .WithOptions(ignoreStatusCode: true)
                       .WithCancellationToken(ct);

            var response = await request.AsResponse();

            if (!response.IsSuccessStatusCode)
            {
                var message = await response.AsString();
                throw new ApiException(response, message);
            }

            return await response.As<FolderModel>();
        }

        public async Task<CollectionResult<LegalFormTypeModel>> PostLegalFormTypeAsync(CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            var path = $"{ApiVersionPrefix}/LegalFormTypes/Publish";
            Logger.LogInformation($"Creating document at {CombineUri(path)}");

            // This call takes no input beyond the token, posts no body and returns the published
            // legal form types as a collection.
            var request = (await AddAuthentication(Client.PostAsync(path), ct))
                       .WithOptions(ignoreStatusCode: true)
                       .WithCancellationToken(ct);

            var response = await request.AsResponse();

            if (!response.IsSuccessStatusCode)
            {
                var message = await response.AsString();
                throw new ApiException(response, message);
            }

            return await response.As<CollectionResult<LegalFormTypeModel>>();
        }
    }
}
