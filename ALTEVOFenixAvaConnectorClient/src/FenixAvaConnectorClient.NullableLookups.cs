/*
 * Sends authenticated GET requests to a connector API for legal form types, organizations and
 * files. Each method checks cancellation first, builds a versioned relative URI with escaped path
 * and query values, logs the full address through CombineUri, and awaits AddAuthentication on the
 * pending request before chaining further options. Single-item lookups take acceptNotFound so that
 * a 404 can give null instead of an exception. Failed responses are raised as ApiException
 * carrying the response body.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.FenixAvaConnector.Client.Options;
using ALTEVO.FenixAvaConnector.Contracts.AvaModels;
using System.Net;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;

namespace ALTEVO.FenixAvaConnector.Client;

public partial class FenixAvaConnectorClient : SecuredApiClientBase<FenixAvaConnectorClientOptions, IConnectorTokenProvider>, IFenixAvaConnectorClient
{
    public async Task<IList<LegalFormTypeModel>> GetLegalFormTypesAsync(PagingFilter pagingFilter,
        decimal fenixIco,
        CancellationToken ct)
    {
        // Cancellation is checked before anything else, so a cancelled token throws
        // OperationCanceledException without logging or contacting the server.
        ct.ThrowIfCancellationRequested();

        // The decimal's text is escaped because it goes into the query string; for example, a
        // fenixIco of 12345678 yields "?fenixIco=12345678".
        var uri = $"{ApiVersionPrefix}/LegalFormTypes/GetLegalFormTypes?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";
        Logger.LogInformation($"Retrieving legal form types from {CombineUri(uri)}");

        // Authentication is awaited on the pending request first, and the paging filter and token
        // are chained onto the authenticated request it returns.
        var requestMessage = (await AddAuthentication(Client.GetAsync(uri), ct))
            .WithPagingFilter(pagingFilter)
            .WithCancellationToken(ct);
        var responseMessage = await requestMessage.AsResponse();

        if (!responseMessage.IsSuccessStatusCode)
        {
            var responseBody = await responseMessage.AsString();
            throw new ApiException(responseMessage, responseBody);
        }

        var result = await responseMessage.As<CollectionResult<LegalFormTypeModel>>();
        // A null body and a body with null Items both collapse to an empty list, so callers get a
        // list rather than null.
        return result?.Items ?? [];
    }

    public async Task<LegalFormTypeModel?> GetLegalFormTypeAsync(string code,
        decimal fenixIco,
        bool acceptNotFound,
        CancellationToken ct)
    {
        // An empty code is rejected as well as null, so the route never gets an empty path
        // segment.
        if (string.IsNullOrEmpty(code)) throw new ArgumentNullException(nameof(code));

        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersionPrefix}/LegalFormTypes/ByCode/{Uri.EscapeDataString(code)}?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";
        Logger.LogInformation($"Retrieving legal form type from {CombineUri(uri)}");

        var requestMessage = (await AddAuthentication(Client.GetAsync(uri), ct))
            .WithOptions(ignoreHttpErrors: true)
            .WithCancellationToken(ct);
        var responseMessage = await requestMessage.AsResponse();

        // When acceptNotFound is false, a 404 falls through to the ApiException below like any
        // other failure.
        if (acceptNotFound && responseMessage.Status == HttpStatusCode.NotFound)
            return null;

        if (!responseMessage.IsSuccessStatusCode)
        {
            var responseBody = await responseMessage.AsString();
            throw new ApiException(responseMessage, responseBody);
        }

        // A 404 with acceptNotFound has already returned null and any other non-success status has
        // already thrown, so the response already read is a success and is not sent again.
        return await responseMessage.As<LegalFormTypeModel>();
    }

    public async Task<OrganizationModel?> GetOrganizationByAvaGlobalIdAsync(Guid recordId,
        BaseEntityFilter baseEntityFilter,
        decimal fenixIco,
        bool acceptNotFound,
        CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        // The Guid goes in unescaped because its text is only hex digits and hyphens, and the two
        // flags render as True or False. baseEntityFilter is read directly, so a null value fails
        // before any request is built.
        var uri = $"{ApiVersionPrefix}/Organizations/ByAvaGlobalId/{recordId}?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}&IncludeInActive={baseEntityFilter.IncludeInActive}&IncludeDeleted={baseEntityFilter.IncludeDeleted}";
        Logger.LogInformation($"Retrieving organization from {CombineUri(uri)}");

        var requestMessage = (await AddAuthentication(Client.GetAsync(uri), ct))
            .WithCancellationToken(ct);

        // Status handling and deserialization go to GetSingleResultAsync, which receives
        // acceptNotFound unchanged.
        return await GetSingleResultAsync<OrganizationModel>(requestMessage, acceptNotFound, ct);
    }

    public async Task<OrganizationModel?> GetOrganizationByCodeAsync(string code,
        decimal fenixIco,
        bool acceptNotFound,
        CancellationToken ct)
    {
        if (string.IsNullOrEmpty(code)) throw new ArgumentNullException(nameof(code));

        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersionPrefix}/Organizations/ByCode/{Uri.EscapeDataString(code)}";
        Logger.LogInformation($"Retrieving organization from {CombineUri(uri)}");

        var requestMessage = (await AddAuthentication(Client.GetAsync(uri), ct))
            .WithCancellationToken(ct);

        return await GetSingleResultAsync<OrganizationModel>(requestMessage, acceptNotFound, ct);
    }

    public async Task<FileModel?> GetFileByExternalIdAsync(string externalId,
        decimal fenixIco,
        bool acceptNotFound,
        CancellationToken ct)
    {
        // As with legal form codes, an empty external id is rejected before the request is built.
        if (string.IsNullOrEmpty(externalId)) throw new ArgumentNullException(nameof(externalId));

        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersionPrefix}/Files/ByExternalId/{Uri.EscapeDataString(externalId)}?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";
        Logger.LogInformation($"Retrieving files from {CombineUri(uri)}");

        var requestMessage = (await AddAuthentication(Client.GetAsync(uri), ct))
            .WithOptions(ignoreHttpErrors: true)
            .WithCancellationToken(ct);
        var responseMessage = await requestMessage.AsResponse();

        if (acceptNotFound && responseMessage.Status == HttpStatusCode.NotFound)
            return null;

        if (!responseMessage.IsSuccessStatusCode)
        {
            var responseBody = await responseMessage.AsString();
            throw new ApiException(responseMessage, responseBody);
        }

        // Only a success status reaches this point, and its body is deserialized as a FileModel.
        return await responseMessage.As<FileModel>();
    }
}
