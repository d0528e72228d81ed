/*
 * Sends authenticated POST requests to the connector API to publish legal form types,
 * organizations, payer organizations and subjects, and to put a document into a folder. Each
 * method builds a path under ApiVersionPrefix, logs the full address from CombineUri, and gets an
 * authenticated request from AddAuthentication. It then sends the request and deserializes the
 * response body into the return type. All methods share the inherited Client, Logger and token
 * provider, and each request is independent of the others.
 */
using ALTEVO.FenixAvaConnector.Client.Options;
using ALTEVO.Core.ApiConnector;
using ALTEVO.FenixAvaConnector.Contracts.FenixModels;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;
using System.Diagnostics.CodeAnalysis;
using ALTEVO.FenixAvaConnector.Contracts.AvaModels;
using ALTEVO.Core.Paging.Contracts;

namespace ALTEVO.FenixAvaConnector.Client;

public partial class FenixAvaConnectorClient : SecuredApiClientBase<FenixAvaConnectorClientOptions, IConnectorTokenProvider>, IFenixAvaConnectorClient
{
    public async Task<CollectionResult<LegalFormTypeModel>> PublishLegalFormTypesAsync(CancellationToken ct = default)
    {
        // Cancellation is checked before logging and before AddAuthentication, so a cancelled call
        // does no token work and sends no request.
        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersionPrefix}/LegalFormTypes/Publish";

        Logger.LogInformation($"Creating legal form types on {CombineUri(uri)}");

        // AddAuthentication takes the unsent request and the token, and returns the builder that
        // is actually sent, so later options must be chained onto its result.
        var httpBuilder = await AddAuthentication(Client.PostAsync(uri), ct);
        // With throwExceptionOnError the client library raises on error status codes while the
        // response is awaited.
        var responseMessage = await httpBuilder.WithOptions(throwExceptionOnError: true).WithCancellationToken(ct).AsResponse();

        // Any non-success response that reaches this point is turned into ApiException with the
        // body read as text, so callers see the server's error content.
        if (!responseMessage.IsSuccessStatusCode)
        {
            string responseContent = await responseMessage.AsString();
            throw new ApiException(responseMessage, responseContent);
        }

        // The body is deserialized only after a success status, so an error payload is never
        // parsed as the result type.
        return await responseMessage.As<CollectionResult<LegalFormTypeModel>>();
    }

    public async Task<OrganizationModel> PublishOrganizationAsync(int idFenixEkoSub, CancellationToken ct = default)
    {
        // An id of 0 is rejected before the cancellation check or any request is made.
        if (idFenixEkoSub == default) throw new ArgumentNullException(nameof(idFenixEkoSub));

        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersionPrefix}/Organizations/{Uri.EscapeDataString(idFenixEkoSub.ToString())}/Publish";

        Logger.LogInformation($"Creating organization on {CombineUri(uri)}");

        var httpBuilder = await AddAuthentication(Client.PostAsync(uri), ct);
        var responseMessage = await httpBuilder.WithOptions(throwExceptionOnError: true).WithCancellationToken(ct).AsResponse();

        if (!responseMessage.IsSuccessStatusCode)
        {
            string responseContent = await responseMessage.AsString();
            throw new ApiException(responseMessage, responseContent);
        }

        return await responseMessage.As<OrganizationModel>();
    }

    public async Task<OrganizationModel> PublishPayerOrganizationAsync(int idFenixDluznik, CancellationToken ct = default)
    {
        if (idFenixDluznik == default) throw new ArgumentNullException(nameof(idFenixDluznik));

        ct.ThrowIfCancellationRequested();

        // Same flow as PublishOrganizationAsync, but the path has the extra Payer segment, so the
        // id names a payer rather than a subject.
        var uri = $"{ApiVersionPrefix}/Organizations/Payer/{Uri.EscapeDataString(idFenixDluznik.ToString())}/Publish";

        Logger.LogInformation($"Creating organization on {CombineUri(uri)}");

        var httpBuilder = await AddAuthentication(Client.PostAsync(uri), ct);
        var responseMessage = await httpBuilder.WithOptions(throwExceptionOnError: true).WithCancellationToken(ct).AsResponse();

        if (!responseMessage.IsSuccessStatusCode)
        {
            string responseContent = await responseMessage.AsString();
            throw new ApiException(responseMessage, responseContent);
        }

        return await responseMessage.As<OrganizationModel>();
    }

    public async Task<bool?> PublishSubjectAsync(int idEssSubjekt, FenixSubjectModelPublish subjektModel, CancellationToken ct = default)
    {
        if (idEssSubjekt == default) throw new ArgumentNullException(nameof(idEssSubjekt));

        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersionPrefix}/Dispatches/{idEssSubjekt}/PublishSubject";

        Logger.LogInformation($"Publishing subject on {CombineUri(uri)}");

        var httpBuilder = await AddAuthentication(Client.PostAsync(uri), ct);
        // The subject model is serialized as the request body by the client's formatters, which
        // makes this the only request in the class that carries a body.
        var responseMessage = await httpBuilder.WithBody(subjektModel).WithOptions(throwExceptionOnError: true).WithCancellationToken(ct).AsResponse();

        if (!responseMessage.IsSuccessStatusCode)
        {
            string responseContent = await responseMessage.AsString();
            throw new ApiException(responseMessage, responseContent);
        }

        // The nullable bool lets the method return a missing or null JSON value instead of
        // failing.
        return await responseMessage.As<bool?>();
    }
    public async Task<DocumentPutInFolderModelResult> PutDocumentInFolderAsync(int idEssDocument, int idEssFolder, decimal fenixIco, CancellationToken ct = default)
    {
        string avaTemplate = "PISEMNOST_UVEDOMENI_O_NEEXEKUTOVATELNOSTI";

        // For idEssFolder 12 and idEssDocument 345 the query becomes
        // avaFolderTemplate=12&avaDocumentTemplate=PISEMNOST_UVEDOMENI_O_NEEXEKUTOVATELNOSTI&idEssDocument=345.
        // The folder id is sent under avaFolderTemplate, and the document template is fixed.
        var uri = $"{ApiVersionPrefix}/Documents/PutInFolder?" +
            $"avaFolderTemplate={Uri.EscapeDataString(idEssFolder.ToString())}&" +
            $"avaDocumentTemplate={Uri.EscapeDataString(avaTemplate)}&" +
            $"idEssDocument={Uri.EscapeDataString(idEssDocument.ToString())}";

        Logger.LogInformation($"Dispatch document on {CombineUri(uri)}");

        var httpBuilder = await AddAuthentication(Client.PostAsync(uri), ct);
        
        var responseMessage = await httpBuilder.WithOptions(throwExceptionOnError: true).WithCancellationToken(ct).AsResponse();

        if (!responseMessage.IsSuccessStatusCode)
        {
            string responseContent = await responseMessage.AsString();
            throw new ApiException(responseMessage, responseContent);
        }

        return await responseMessage.As<DocumentPutInFolderModelResult>();
    }
}
