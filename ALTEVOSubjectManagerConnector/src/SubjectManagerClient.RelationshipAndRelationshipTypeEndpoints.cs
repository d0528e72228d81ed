/*
 * Calls the relationship and relationship-type resources of an HTTP API, as explicit interface
 * members on the partial client. Each method checks its required ids and the cancellation token,
 * builds a path under ApiVersionPrefix with escaped segments, and logs the full URI. It then lets
 * AddAuthenticationAndHeaders decorate the request before query arguments, options and the token
 * are chained on. Single-item reads go through GetSingleResultAsync with an acceptNotFound flag
 * that also sets ignoreHttpErrors, and listings deserialize straight into CollectionResult. The
 * federation, supplier and solution partner listings briefly change the caller's filter so
 * ModifiedFrom is sent in UTC.
 */
using System.Net;
using Microsoft.Extensions.Options;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.SubjectManager.Connector.Options;
using ALTEVO.SubjectManager.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Model;
using System;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Multitenancy.Contracts;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;

namespace ALTEVO.SubjectManager.Connector
{
    public partial class SubjectManagerClient : SecuredApiClientBase<SubjectManagerClientOptions, IConnectorTokenProvider>, ISubjectManagerClientOrganizationRelationshipEndpoint, ISubjectManagerClientOrganizationRelationshipTypeEndpoint, ISubjectManagerClient
    {
        /// <summary>
        /// Returns false when the server answers 404 and true on any success status; every other
        /// status ends in an exception instead of a result.
        /// </summary>
        async Task<bool> ISubjectManagerClientOrganizationRelationshipEndpoint.DeleteOrganizationRelationshipDataAsync(DataAccessLevel accessLevel, string relationshipId, string dataId, CancellationToken ct)
        {
            // Both ids become path segments, so an empty string is rejected like null; otherwise
            // the path would collapse into a different route.
            if (string.IsNullOrEmpty(relationshipId)) throw new ArgumentNullException(nameof(relationshipId));
            if (string.IsNullOrEmpty(dataId)) throw new ArgumentNullException(nameof(dataId));

            // Checked before the awaited header setup, so a token that is already cancelled stops
            // the call before any authentication or network work.
            ct.ThrowIfCancellationRequested();

            // Escaping keeps each id inside its own segment; for example an id of "a/b" becomes
            // "a%2Fb" rather than adding an extra path level.
            var resource = $"{ApiVersionPrefix}/OrganizationRelationships/{Uri.EscapeDataString(relationshipId)}/data/{Uri.EscapeDataString(dataId)}";

            Logger.LogInformation($@"Deleting Organization relationship data on {CombineUri(resource)}");

            // ignoreHttpErrors is always true here, so a failing status does not throw while the
            // response is read and the status code can be checked below.
            var request = (await AddAuthenticationAndHeaders(Client.DeleteAsync(resource), ct))
                    .WithOptions(ignoreHttpErrors: true)
                    .WithArgument("accessLevel", accessLevel)
                    .WithCancellationToken(ct);

            // The request is sent when AsMessage is awaited; the chained builder calls above only
            // configure it.
            var result = await request.AsMessage();
            // A missing relationship or data item is reported as false rather than as an error, so
            // callers can treat deletion of something already gone as a normal outcome.
            if (result.StatusCode == HttpStatusCode.NotFound)
                return false;

            // Because HTTP errors were ignored when reading, this is the point where statuses
            // other than 404 and success, such as 400 or 500, are turned into an
            // HttpRequestException.
            result.EnsureSuccessStatusCode();

            return true;
        }

        /// <summary>
        /// Returns the full relationship model. With acceptNotFound set, the result can be null,
        /// which is why the return type is nullable.
        /// </summary>
        async Task<OrganizationRelationshipModel?> ISubjectManagerClientOrganizationRelationshipEndpoint.GetOrganizationRelationshipByIdAsync(DataAccessLevel accessLevel, string relationshipId, bool acceptNotFound, CancellationToken ct)
        {
            if (string.IsNullOrEmpty(relationshipId)) throw new ArgumentNullException(nameof(relationshipId));

            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/OrganizationRelationships/{Uri.EscapeDataString(relationshipId)}";

            Logger.LogInformation($@"Retrieving Organization relationship type from {CombineUri(resource)}");

            // The same acceptNotFound value controls ignoreHttpErrors here and is passed to
            // GetSingleResultAsync below, so the request options and the result handling agree.
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                    .WithArgument("accessLevel", accessLevel)
                    .WithOptions(ignoreHttpErrors: acceptNotFound)
                    .WithCancellationToken(ct);

            var result = await GetSingleResultAsync<OrganizationRelationshipModel>(request, acceptNotFound, ct);
            return result;
        }

        /// <summary>
        /// The caller picks TResult as the deserialization target for the data item; the only
        /// constraint is that it is a reference type, so null can stand for not found.
        /// </summary>
        async Task<TResult?> ISubjectManagerClientOrganizationRelationshipEndpoint.GetOrganizationRelationshipDataAsync<TResult>(DataAccessLevel accessLevel, string relationshipId, string dataId, bool acceptNotFound, CancellationToken ct) where TResult : class
        {
            if (string.IsNullOrEmpty(relationshipId)) throw new ArgumentNullException(nameof(relationshipId));
            if (string.IsNullOrEmpty(dataId)) throw new ArgumentNullException(nameof(dataId));

            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/OrganizationRelationships/{Uri.EscapeDataString(relationshipId)}/data/{Uri.EscapeDataString(dataId)}";

            Logger.LogInformation($@"Retrieving Organization relationship data from {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                    .WithArgument("accessLevel", accessLevel)
                    .WithOptions(ignoreHttpErrors: acceptNotFound)
                    .WithCancellationToken(ct);

            var result = await GetSingleResultAsync<TResult>(request, acceptNotFound, ct);
            return result;
        }

        /// <summary>
        /// Lists relationship summaries; accessLevel comes first, then every property of
        /// pagingFilter and filter is added as a query argument.
        /// </summary>
        async Task<CollectionResult<OrganizationRelationshipModelSummary>> ISubjectManagerClientOrganizationRelationshipEndpoint.GetOrganizationRelationshipsAsync(DataAccessLevel accessLevel, PagingFilter pagingFilter, OrganizationRelationshipFilter filter, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/OrganizationRelationships";

            Logger.LogInformation($@"Retrieving Organization relationships from {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                    .WithArgument("accessLevel", accessLevel)
                    .WithCancellationToken(ct);

            // WithArguments returns the updated request, so the result has to be reassigned for
            // the paging and filter arguments to be kept.
            request = request.WithArguments(pagingFilter);
            request = request.WithArguments(filter);

            return await request.As<CollectionResult<OrganizationRelationshipModelSummary>>();
        }
        /// <summary>
        /// Shares the endpoint and argument handling of the summary listing but deserializes full
        /// models, relying on IncludeData being set.
        /// </summary>
        async Task<CollectionResult<OrganizationRelationshipModel>> ISubjectManagerClientOrganizationRelationshipEndpoint.GetOrganizationRelationshipsIncludeDataAsync(DataAccessLevel accessLevel, PagingFilter pagingFilter, OrganizationRelationshipFilter filter, CancellationToken ct)
        {
            // This writes to the caller's filter object before anything else, so the flag stays
            // set after return; a null filter throws NullReferenceException at this line.
            filter.IncludeData = true;
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/OrganizationRelationships";

            Logger.LogInformation($@"Retrieving Organization relationships from {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                    .WithArgument("accessLevel", accessLevel)
                    .WithCancellationToken(ct);

            request = request.WithArguments(pagingFilter);
            request = request.WithArguments(filter);

            return await request.As<CollectionResult<OrganizationRelationshipModel>>();
        }

        /// <summary>
        /// Sends the update model as the PUT body and returns the relationship model the server
        /// answers with.
        /// </summary>
        async Task<OrganizationRelationshipModel> ISubjectManagerClientOrganizationRelationshipEndpoint.UpdateOrganizationRelationshipAsync(DataAccessLevel accessLevel, string relationshipId, OrganizationRelationshipModelUpdate model, CancellationToken ct)
        {
            if (string.IsNullOrEmpty(relationshipId)) throw new ArgumentNullException(nameof(relationshipId));
            // Checked before any request is built, so a null body never reaches the network.
            if (model == null) throw new ArgumentNullException(nameof(model));
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/OrganizationRelationships/{Uri.EscapeDataString(relationshipId)}";

            Logger.LogInformation($@"Update Organization relationship on {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.PutAsync(resource), ct))
                    .WithBody(model)
                    .WithArgument("accessLevel", accessLevel)
                    .WithCancellationToken(ct);

            return await request.As<OrganizationRelationshipModel>();
        }

        /// <summary>
        /// Unlike the listings above, this one adds no accessLevel argument; only paging, the
        /// optional filter and the optional base entity filter are sent.
        /// </summary>
        async Task<CollectionResult<OrganizationRelationshipModel>> ISubjectManagerClientOrganizationRelationshipEndpoint.GetFederationRelationshipsAsync(PagingFilter pagingFilter, BaseEntityFilter baseEntityFilter, OrganizationRelationshipFederationFilter filter, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/OrganizationRelationships/federations";

            Logger.LogInformation($@"Retrieving Organization federation relationships from {CombineUri(resource)}");

            // Paging arguments are added before the filter, and the base entity filter is added
            // last.
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                    .WithCancellationToken(ct);

            request = request.WithArguments(pagingFilter);
            // A null filter simply adds no filter arguments, including no modifiedFrom.
            if (filter != null)
            {
                // ModifiedFrom is taken out of the caller's filter while WithArguments reads its
                // properties, then put back, so the generic expansion never sends it and it is
                // added once below in a fixed form.
                var modifiedFrom = filter.ModifiedFrom;
                filter.ModifiedFrom = null;
                request = request.WithArguments(filter);
                filter.ModifiedFrom = modifiedFrom;
                // The value is converted to UTC and written with the round-trip "o" format, so the
                // query text does not depend on the client's time zone.
                if (modifiedFrom != null)
                    request = request.WithArgument("modifiedFrom", modifiedFrom.Value.ToUniversalTime().ToString("o"));
            }
            // Optional; when null, no base entity arguments are added.
            if (baseEntityFilter != null)
            {
                request = request.WithArguments(baseEntityFilter);
            }

            return await request.As<CollectionResult<OrganizationRelationshipModel>>();
        }

        /// <summary>
        /// Same flow as the federation listing, against the suppliers path with a supplier filter:
        /// ModifiedFrom is held back from WithArguments and re-added as a UTC round-trip string.
        /// </summary>
        async Task<CollectionResult<OrganizationRelationshipModel>> ISubjectManagerClientOrganizationRelationshipEndpoint.GetSupplierRelationshipsAsync(PagingFilter pagingFilter, BaseEntityFilter baseEntityFilter, OrganizationRelationshipSupplierFilter filter, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/OrganizationRelationships/suppliers";

            Logger.LogInformation($@"Retrieving Organization suppliers relationships from {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                    .WithCancellationToken(ct);

            request = request.WithArguments(pagingFilter);
            if (filter != null)
            {
                var modifiedFrom = filter.ModifiedFrom;
                filter.ModifiedFrom = null;
                request = request.WithArguments(filter);
                filter.ModifiedFrom = modifiedFrom;
                if (modifiedFrom != null)
                    request = request.WithArgument("modifiedFrom", modifiedFrom.Value.ToUniversalTime().ToString("o"));
            }
            if (baseEntityFilter != null)
            {
                request = request.WithArguments(baseEntityFilter);
            }

            return await request.As<CollectionResult<OrganizationRelationshipModel>>();
        }

        /// <summary>
        /// Same flow as the federation listing, against the solutionpartners path with a solution
        /// partner filter, including the temporary clearing and restoring of ModifiedFrom.
        /// </summary>
        async Task<CollectionResult<OrganizationRelationshipModel>> ISubjectManagerClientOrganizationRelationshipEndpoint.GetSolutionPartnerRelationshipsAsync(PagingFilter pagingFilter, BaseEntityFilter baseEntityFilter, OrganizationRelationshipSolutionPartnerFilter filter, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/OrganizationRelationships/solutionpartners";

            Logger.LogInformation($@"Retrieving Organization solutionpartner relationships from {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                    .WithCancellationToken(ct);

            request = request.WithArguments(pagingFilter);
            if (filter != null)
            {
                var modifiedFrom = filter.ModifiedFrom;
                filter.ModifiedFrom = null;
                request = request.WithArguments(filter);
                filter.ModifiedFrom = modifiedFrom;
                if (modifiedFrom != null)
                    request = request.WithArgument("modifiedFrom", modifiedFrom.Value.ToUniversalTime().ToString("o"));
            }
            if (baseEntityFilter != null)
            {
                request = request.WithArguments(baseEntityFilter);
            }

            return await request.As<CollectionResult<OrganizationRelationshipModel>>();
        }

        /// <summary>
        /// Non-nullable overload: it calls the flagged overload through
        /// OrganizationRelationshipTypes with acceptNotFound false and never returns null.
        /// </summary>
        async Task<OrganizationRelationshipTypeModel> ISubjectManagerClientOrganizationRelationshipTypeEndpoint.GetByCodeAsync(DataAccessLevel accessLevel, string code, CancellationToken ct)
        {
            var result = await OrganizationRelationshipTypes.GetByCodeAsync(accessLevel, code, acceptNotFound: false, ct);

            // If the flagged call still yields null, that is turned into KeyNotFoundException, so
            // callers of this overload get either a model or an exception.
            if (result == null)
            {
                throw new KeyNotFoundException("Organization relationship type by code not found.");
            }
            else
            {
                return result;
            }
        }
        /// <summary>
        /// The code is escaped into a byCode path segment, and with acceptNotFound set a missing
        /// type can come back as null.
        /// </summary>
        async Task<OrganizationRelationshipTypeModel?> ISubjectManagerClientOrganizationRelationshipTypeEndpoint.GetByCodeAsync(DataAccessLevel accessLevel, string code, bool acceptNotFound, CancellationToken ct)
        {
            if (string.IsNullOrEmpty(code)) throw new ArgumentNullException(nameof(code));
            ct.ThrowIfCancellationRequested();

            // Escaping keeps a code containing "/" or "?" in one segment; a code of "x?y" is sent
            // as "x%3Fy".
            var resource = $"{ApiVersionPrefix}/OrganizationRelationshipTypes/byCode/{Uri.EscapeDataString(code)}";

            Logger.LogInformation($@"Retrieving Organization relationship type from {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                    .WithArgument("accessLevel", accessLevel)
                    .WithOptions(ignoreHttpErrors: acceptNotFound)
                    .WithCancellationToken(ct);

            var result = await GetSingleResultAsync<OrganizationRelationshipTypeModel>(request, acceptNotFound, ct);
            return result;
        }

        /// <summary>
        /// Mirrors the by-code wrapper: it calls the flagged overload with acceptNotFound false and
        /// raises KeyNotFoundException if the result is null.
        /// </summary>
        async Task<OrganizationRelationshipTypeModel> ISubjectManagerClientOrganizationRelationshipTypeEndpoint.GetByIdAsync(DataAccessLevel accessLevel, string id, CancellationToken ct)
        {
            var result = await OrganizationRelationshipTypes.GetByIdAsync(accessLevel, id, acceptNotFound: false, ct);

            if (result == null)
            {
                throw new KeyNotFoundException("Organization relationship type by id not found.");
            }
            else
            {
                return result;
            }
        }
        /// <summary>
        /// An empty id is rejected like null, so the path never ends in a bare
        /// "/OrganizationRelationshipTypes/".
        /// </summary>
        async Task<OrganizationRelationshipTypeModel?> ISubjectManagerClientOrganizationRelationshipTypeEndpoint.GetByIdAsync(DataAccessLevel accessLevel, string id, bool acceptNotFound, CancellationToken ct)
        {
            if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));

            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/OrganizationRelationshipTypes/{Uri.EscapeDataString(id)}";

            Logger.LogInformation($@"Retrieving Organization relationship type from {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                    .WithArgument("accessLevel", accessLevel)
                    .WithOptions(ignoreHttpErrors: acceptNotFound)
                    .WithCancellationToken(ct);

            var result = await GetSingleResultAsync<OrganizationRelationshipTypeModel>(request, acceptNotFound, ct);
            return result;
        }

        /// <summary>
        /// Lists relationship type summaries; both pagingFilter and filter may be null, and each
        /// adds arguments only when present.
        /// </summary>
        async Task<CollectionResult<OrganizationRelationshipTypeModelSummary>> ISubjectManagerClientOrganizationRelationshipTypeEndpoint.GetTypesAsync(DataAccessLevel accessLevel, PagingFilter pagingFilter, OrganizationRelationshipTypeFilter filter, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/OrganizationRelationshipTypes";

            Logger.LogInformation($@"Retrieving Organization relationship types from {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                    .WithArgument("accessLevel", accessLevel)
                    .WithCancellationToken(ct);

            // Only Offset and Limit are copied from pagingFilter, with these exact argument names,
            // rather than expanding all of its properties as the other listings do.
            if (pagingFilter != null)
            {
                request = request.WithArgument("Offset", pagingFilter.Offset);
                request = request.WithArgument("Limit", pagingFilter.Limit);
            }
            // When present, every property of the type filter is expanded into query arguments
            // after the paging values.
            if (filter != null)
            {
                request = request.WithArguments(filter);
            }

            return await request.As<CollectionResult<OrganizationRelationshipTypeModelSummary>>();
        }
    }
}
