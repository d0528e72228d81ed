/*
 * Calls the remote OrganizationRelationships REST endpoints to create, delete and read
 * organization relationships and their data entries. Every method follows the same path: it checks
 * its arguments and the cancellation token, builds a relative URI under ApiVersionPrefix with any
 * ids escaped, logs the full address via CombineUri, and awaits AddAuthenticationAndHeaders on a
 * Pathoschild fluent request before adding body, query arguments and the token. The delete methods
 * turn a 404 into false instead of an exception. The single read passes acceptNotFound both to the
 * request options and to GetSingleResultAsync, so the two settings always agree.
 */
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Model;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;
using System.Net;

namespace ALTEVO.SubjectManager.Connector;

public partial class SubjectManagerClient
{
    public async Task<OrganizationRelationshipModel> CreateOrganizationRelationshipAsync(DataAccessLevel accessLevel,
                                                                                         OrganizationRelationshipModelCreate model,
                                                                                         CancellationToken ct)
    {
        // A null body is rejected locally so no request is sent.
        if (model == null) throw new ArgumentNullException(nameof(model));

        ct.ThrowIfCancellationRequested();

        var requestUri = $"{ApiVersionPrefix}/OrganizationRelationships";

        // CombineUri is used only for the log text, while the request itself is built from the
        // relative URI.
        Logger.LogInformation("Create Organization relationship on {Uri}", CombineUri(requestUri));

        // The request is first run through the awaited AddAuthenticationAndHeaders, and body,
        // arguments and token are then chained onto the request it returns.
        var request = await AddAuthenticationAndHeaders(Client.PostAsync(requestUri), ct).ConfigureAwait(false);

        // ignoreHttpErrors is left at its default, so a non-success status throws instead of being
        // deserialized; accessLevel travels as the query argument "accessLevel".
        return await request.WithBody(model)
                            .WithArgument(nameof(accessLevel), accessLevel)
                            .WithCancellationToken(ct)
                            .As<OrganizationRelationshipModel>()
                            .ConfigureAwait(false);
    }

    /// <summary>
    /// The caller picks TModel and TResult within the data model hierarchy, so one method can post
    /// any derived data type and read the response back as the matching derived result.
    /// </summary>
    public async Task<TResult> CreateOrganizationRelationshipDataAsync<TModel, TResult>(DataAccessLevel accessLevel,
                                                                                        string relationshipId,
                                                                                        TModel model,
                                                                                        CancellationToken ct)
        where TModel : OrganizationRelationshipDataModelCreate
        where TResult : OrganizationRelationshipDataModel
    {
        // An empty id is also reported as ArgumentNullException, not ArgumentException.
        if (string.IsNullOrEmpty(relationshipId)) throw new ArgumentNullException(nameof(relationshipId));
        if (model == null) throw new ArgumentNullException(nameof(model));

        ct.ThrowIfCancellationRequested();

        // EscapeDataString keeps the id within one path segment, so for example "a/b" is sent as
        // "a%2Fb" and cannot reach another route.
        var requestUri = $"{ApiVersionPrefix}/OrganizationRelationships/{Uri.EscapeDataString(relationshipId)}/data";

        Logger.LogInformation("Create Organization relationship on {Uri}", CombineUri(requestUri));

        var request = await AddAuthenticationAndHeaders(Client.PostAsync(requestUri), ct).ConfigureAwait(false);

        return await request.WithBody(model)
                            .WithArgument(nameof(accessLevel), accessLevel)
                            .WithCancellationToken(ct)
                            .As<TResult>()
                            .ConfigureAwait(false);
    }

    public async Task<bool> DeleteOrganizationRelationshipAsync(DataAccessLevel accessLevel, string relationshipId, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(relationshipId)) throw new ArgumentNullException(nameof(relationshipId));

        ct.ThrowIfCancellationRequested();

        var requestUri = $"{ApiVersionPrefix}/OrganizationRelationships/{Uri.EscapeDataString(relationshipId)}";

        Logger.LogInformation("Deleting Organization relationship on {Uri}", CombineUri(requestUri));

        var request = await AddAuthenticationAndHeaders(Client.DeleteAsync(requestUri), ct).ConfigureAwait(false);

        // Errors are ignored here so the status can be checked below; the response message is
        // disposed by the using declaration.
        using var response = await request.WithOptions(ignoreHttpErrors: true)
                                          .WithArgument(nameof(accessLevel), accessLevel)
                                          .WithCancellationToken(ct)
                                          .AsMessage()
                                          .ConfigureAwait(false);

        // A missing relationship is an expected outcome for a delete and is reported as false.
        if (response.StatusCode == HttpStatusCode.NotFound)
        {
            // Was not found
            return false;
        }

        // Every other non-success status, such as 400 or 500, throws here; only a 2xx reply
        // reaches true.
        response.EnsureSuccessStatusCode();

        return true;
    }

    public async Task<bool> DeleteOrganizationRelationshipDataAsync(DataAccessLevel accessLevel,
                                                                    string relationshipId,
                                                                    string dataId,
                                                                    CancellationToken ct)
    {
        if (string.IsNullOrEmpty(relationshipId)) throw new ArgumentNullException(nameof(relationshipId));
        if (string.IsNullOrEmpty(dataId)) throw new ArgumentNullException(nameof(dataId));

        ct.ThrowIfCancellationRequested();

        // Both ids are escaped separately, giving
        // .../OrganizationRelationships/{relationshipId}/data/{dataId}.
        var requestUri = $"{ApiVersionPrefix}/OrganizationRelationships/{Uri.EscapeDataString(relationshipId)}/data/{Uri.EscapeDataString(dataId)}";

        Logger.LogInformation("Deleting Organization relationship data on {Uri}", CombineUri(requestUri));

        var request = await AddAuthenticationAndHeaders(Client.DeleteAsync(requestUri), ct).ConfigureAwait(false);

        using var response = await request.WithOptions(ignoreHttpErrors: true)
                                          .WithArgument(nameof(accessLevel), accessLevel)
                                          .WithCancellationToken(ct)
                                          .AsMessage()
                                          .ConfigureAwait(false);

        if (response.StatusCode == HttpStatusCode.NotFound)
        {
            // Was not found
            return false;
        }

        response.EnsureSuccessStatusCode();

        return true;
    }

    /// <summary>
    /// Unlike the other methods this query sends no accessLevel argument, and each of the three
    /// filters is optional.
    /// </summary>
    public async Task<CollectionResult<OrganizationRelationshipModel>> GetOrganizationFederationRelationshipsAsync(PagingFilter? pagingFilter,
                                                                                                                   BaseEntityFilter? baseEntityFilter,
                                                                                                                   OrganizationRelationshipFederationFilter? filter,
                                                                                                                   CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var requestUri = $"{ApiVersionPrefix}/OrganizationRelationships/federations";

        Logger.LogInformation("Retrieving Organization federation relationships from {Uri}", CombineUri(requestUri));

        var request = await AddAuthenticationAndHeaders(Client.GetAsync(requestUri), ct).ConfigureAwait(false);
        // The paging filter's properties are added as query arguments before the other filters.
        request = request.WithCancellationToken(ct)
                         .WithArguments(pagingFilter);

        if (filter != null)
        {
            var modifiedFrom = filter.ModifiedFrom;
            // ModifiedFrom is cleared before the filter is serialized so it is not sent in its
            // default format; it is re-added below as a UTC ISO 8601 round-trip string. The
            // caller's value is put back once the filter has been serialized.
            filter.ModifiedFrom = null;

            request = request.WithArguments(filter);
            // The caller's filter object is shared, so its original value is restored right after
            // serialization.
            filter.ModifiedFrom = modifiedFrom;

            if (modifiedFrom.HasValue)
            {
                // For example, a local time one hour ahead of UTC is shifted back one hour before
                // it is written in the round-trip format.
                request = request.WithArgument("modifiedFrom", modifiedFrom.Value.ToUniversalTime().ToString("o"));
            }
        }

        // The base entity filter is added last, after the federation filter and modifiedFrom.
        if (baseEntityFilter != null)
        {
            request = request.WithArguments(baseEntityFilter);
        }

        // With errors not ignored, a failed status throws instead of giving an empty collection.
        return await request.As<CollectionResult<OrganizationRelationshipModel>>()
                            .ConfigureAwait(false);
    }

    /// <summary>
    /// Returns null only when acceptNotFound is true and the server answers 404.
    /// </summary>
    public async Task<OrganizationRelationshipModel?> GetOrganizationRelationshipAsync(DataAccessLevel accessLevel,
                                                                                       string relationshipId,
                                                                                       bool acceptNotFound,
                                                                                       CancellationToken ct)
    {
        if (string.IsNullOrEmpty(relationshipId)) throw new ArgumentNullException(nameof(relationshipId));

        ct.ThrowIfCancellationRequested();

        var requestUri = $"{ApiVersionPrefix}/OrganizationRelationships/{Uri.EscapeDataString(relationshipId)}";

        Logger.LogInformation("Retrieving Organization relationship from {Uri}", CombineUri(requestUri));

        // The id check and the cancellation check above run before any network call.
        var request = await AddAuthenticationAndHeaders(Client.GetAsync(requestUri), ct).ConfigureAwait(false);

        // When acceptNotFound is false, any error status throws. When it is true, a 404 gives
        // null and every other error status still throws.
        request = request.WithOptions(ignoreHttpErrors: acceptNotFound)
                         .WithArgument(nameof(accessLevel), accessLevel)
                         .WithCancellationToken(ct);

        // The same acceptNotFound flag goes to GetSingleResultAsync, and its result is returned
        // unchanged.
        var model = await GetSingleResultAsync<OrganizationRelationshipModel?>(request, acceptNotFound, ct)
                                 .ConfigureAwait(false);

        return model;
    }
}
