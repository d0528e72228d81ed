/*
 * Sends authenticated calls to the connector API for creating a subject address, publishing a
 * folder and listing folders. Each call follows the same path: check cancellation, build the
 * resource path under ApiVersionPrefix, log the combined URI, attach authentication, send the
 * request, then turn a non-success status into an ApiException carrying the response body. The
 * create and publish calls pass the IČO in the query string, while the folder list puts it in the
 * path and turns the optional filter into query arguments.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.FenixAvaConnector.Client.Options;
using ALTEVO.FenixAvaConnector.Contracts.AvaModels;
using ALTEVO.FenixAvaConnector.Contracts.FenixModels;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;

namespace ALTEVO.FenixAvaConnector.Client;

public partial class FenixAvaConnectorClient : SecuredApiClientBase<FenixAvaConnectorClientOptions, IConnectorTokenProvider>, IFenixAvaConnectorClient
{
    /// <summary>
    /// Vytvoří adresu subjektu v IS Fénix
    /// </summary>
    /// <param name="fenixIco">IČO v IS Fénix</param>
    /// <param name="idEssSubjekt">Identifikátor subjektu v IS Fénix</param>
    /// <param name="addressToCreate">Adresa k vytvoření</param>
    /// <param name="ct">Cancellation Token</param>
    /// <returns>Odpověď o provedení operace</returns>
    public async Task<bool?> CreateSubjectAddressAsync(decimal fenixIco,int idEssSubjekt, FenixSubjectAddressModelCreate addressToCreate, CancellationToken ct = default)
    {
        // A subject id of 0 is rejected before anything is sent, while fenixIco is passed on
        // without any check.
        if (idEssSubjekt==default(int)) throw new ArgumentNullException(nameof(idEssSubjekt));

        // Checking cancellation here means an already cancelled token stops the call before the
        // log entry and the request exist.
        ct.ThrowIfCancellationRequested();

        // The subject id goes straight into the path and the escaped IČO into the query string;
        // decimal.ToString() formats with the current culture.
        string resource =$"{ApiVersionPrefix}/Dispatches/{idEssSubjekt}/CreateSubjectAddress?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";
        Logger.LogInformation($"Creating subject address on {CombineUri(resource)}");

        // AddAuthentication is awaited first so that the body, options and token are set on the
        // authenticated request; ignoreHttpErrors lets the status check below decide what counts
        // as a failure.
        IRequest request = (await AddAuthentication(Client.PostAsync(resource), ct))
                            .WithBody(addressToCreate)
                            .WithOptions(ignoreHttpErrors: true)
                            .WithCancellationToken(ct);

        IResponse response = await request.AsResponse();
        // On failure the raw body is read as text and passed with the response into ApiException,
        // so the server's error message reaches the caller.
        if (!response.IsSuccessStatusCode)
        {
            string content = await response.AsString();
            throw new ApiException(response, content);
        }

        // Reading the body as bool? means a JSON null comes back as null rather than false.
        bool? result = await response.As<bool?>();
        return result;
    }

    /// <summary>
    /// Add request to process queue to publish folder data to FENIX
    /// </summary>
    /// <param name="idEssFolder">Identification number of FolderID in Fenix</param>
    /// <param name="ct">Cancellation Token</param>
    /// <returns>Response about operation</returns>
    public async Task<FolderModel> PublishFolderDataAsync(decimal fenixIco, int idEssFolder, CancellationToken ct = default)
    {
        // A folder id of 0 is rejected in the same way, and this POST carries no body.
        if (idEssFolder == default(int)) throw new ArgumentNullException(nameof(idEssFolder));

        ct.ThrowIfCancellationRequested();

        // Publishing uses the same layout as address creation: the folder id in the path and the
        // escaped IČO in the query string.
        string resource = $"{ApiVersionPrefix}/Folders/{idEssFolder}/Publish?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";
        Logger.LogInformation($"Publishing folder on {CombineUri(resource)}");

        IRequest request = (await AddAuthentication(Client.PostAsync(resource), ct))
                            .WithOptions(ignoreHttpErrors: true)
                            .WithCancellationToken(ct);

        IResponse response = await request.AsResponse();
        if (!response.IsSuccessStatusCode)
        {
            string content = await response.AsString();
            throw new ApiException(response, content);
        }

        FolderModel result = await response.As<FolderModel>();

        return result;
    }

    /// <summary>
    /// Return all folders from FENIX server
    /// </summary>
    /// <param name="filter">Filter for retrieving folders</param>
    /// <param name="ct">Cancellation-Token for cancel rest call</param>
    /// <returns>Collection of folders in Fenix</returns>
    public async Task<IList<FolderModelDetail?>> GetAllFolderAsync(decimal fenixIco, FolderFilterRequest filter, CancellationToken ct = default)
    {

        ct.ThrowIfCancellationRequested();

        // Unlike the other two calls, fenixIco goes into the path here, escaped and formatted
        // with the invariant culture.
        string resource = $"{ApiVersionPrefix}/Folders/{Uri.EscapeDataString(fenixIco.ToString(System.Globalization.CultureInfo.InvariantCulture))}";
        Logger.LogInformation($"Retrieving folders from {CombineUri(resource)}");

        // With a null filter, null is passed as the paging filter and none of the folder arguments
        // below are added.
        IRequest request = (await AddAuthentication(Client.GetAsync(resource), ct))
                            .WithPagingFilter(filter?.pagingFilter)
                            .WithCancellationToken(ct);

        // Each folder argument is added only when its value is neither null nor empty. For
        // example, NameSearch "abc" with an empty FolderSymbol sends only
        // folderFilter.NameSearch=abc.
        if (!string.IsNullOrEmpty(filter?.folderFilter?.ApplicationSourceId))
        {
            request = request.WithArgument("folderFilter.ApplicationSourceId", filter.folderFilter.ApplicationSourceId);
        }
        // The four Authorization fields are read only when the Authorization object exists, and
        // each one is again skipped when empty.
        if (filter?.folderFilter?.Authorization is not null)
        {
            if (!string.IsNullOrEmpty(filter.folderFilter.Authorization.Email))
            {
                request = request.WithArgument("folderFilter.Authorization.Email", filter.folderFilter.Authorization.Email);
            }
            if (!string.IsNullOrEmpty(filter.folderFilter.Authorization.LastName))
            {
                request = request.WithArgument("folderFilter.Authorization.LastName", filter.folderFilter.Authorization.LastName);
            }
            if (!string.IsNullOrEmpty(filter.folderFilter.Authorization.FirstName))
            {
                request = request.WithArgument("folderFilter.Authorization.FirstName", filter.folderFilter.Authorization.FirstName);
            }
            if (!string.IsNullOrEmpty(filter.folderFilter.Authorization.ID))
            {
                request = request.WithArgument("folderFilter.Authorization.ID", filter.folderFilter.Authorization.ID);
            }
        }
        if (!string.IsNullOrEmpty(filter?.folderFilter?.HolderCodes))
        {
            request = request.WithArgument("folderFilter.HolderCodes", filter.folderFilter.HolderCodes);
        }
        if (!string.IsNullOrEmpty(filter?.folderFilter?.NameSearch))
        {
            request = request.WithArgument("folderFilter.NameSearch", filter.folderFilter.NameSearch);
        }
        if (!string.IsNullOrEmpty(filter?.folderFilter?.FolderSymbol))
        {
            request = request.WithArgument("folderFilter.FolderSymbol", filter.folderFilter.FolderSymbol);
        }
        if (!string.IsNullOrEmpty(filter?.folderFilter?.FolderNumber))
        {
            request = request.WithArgument("folderFilter.FolderNumber", filter.folderFilter.FolderNumber);
        }

        // Unlike the two POST calls, this request does not set ignoreHttpErrors before the status
        // check.
        IResponse response = await request.AsResponse();
        if (!response.IsSuccessStatusCode)
        {
            string content = await response.AsString();
            throw new ApiException(response, content);
        }

        IList<FolderModelDetail?>? result = await response.As<IList<FolderModelDetail?>>();

        // A null body becomes an empty array, so this method never returns a null list, though its
        // items may still be null.
        return result ?? Array.Empty<FolderModelDetail?>();
    }
}
