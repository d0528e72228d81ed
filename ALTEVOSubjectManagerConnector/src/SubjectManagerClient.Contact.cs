/*
 * Fetches one contact-type configuration by id from the subject manager API. It builds a versioned
 * URL, awaits authentication and headers, adds the query arguments and the cancellation token,
 * then hands the request and the acceptNotFound flag to GetSingleResultAsync, as the other
 * single-item lookups do.
 */
using ALTEVO.Core.ApiConnector.Exceptions;
using ALTEVO.Core.HealthChecks;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.Core.Paging.Contracts.Sorting;
using ALTEVO.SubjectManager.Connector.Options;
using ALTEVO.SubjectManager.Contracts.Model;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;

namespace ALTEVO.SubjectManager.Connector;

public partial class SubjectManagerClient
{

   
    public async Task<ContactTypeModel> GetContactTypeConfigByIdAsync(string id, DataAccessLevel accessLevel, bool acceptNotFound, CancellationToken ct)
    {
        if (string.IsNullOrWhiteSpace(id))
            throw new ArgumentNullException(nameof(id));

        ct.ThrowIfCancellationRequested();
        // Escaping keeps the id to one path segment, so an id such as a/b is sent as a%2Fb rather
        // than adding a route level.
        var url = $"{ApiVersionPrefix}/compl_ContactType/{Uri.EscapeDataString(id)}";
        Logger.LogInformation($"Retrieving contactType from {CombineUri(url)}");

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(url), ct))
                                                .WithArgument("accessLevel", accessLevel)
                                                .WithCancellationToken(ct);
        return await GetSingleResultAsync<ContactTypeModel>(request, acceptNotFound, ct);
    }
}
