/*
 * Wraps the remote service's rights object group endpoints: create, update, list, look up by code
 * or id, and fetch an options model for a group. Each method checks cancellation, builds a
 * relative URL under ApiVersionPrefix with escaped path segments, then awaits
 * AddAuthenticationAndHeaders to get an authenticated request. It then chains query arguments,
 * error handling, the cancellation token and usually the default retry policy. Single lookups pass
 * the prepared request to GetSingleResultAsync with acceptNotFound, while the others deserialize
 * the response body directly.
 */
using System.ComponentModel.DataAnnotations;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.Exceptions;
using ALTEVO.Core.ApiConnector.Extensions;
using ALTEVO.Core.HealthChecks;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.IdentityManager.Connector.Options;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;

namespace ALTEVO.IdentityManager.Connector
{
    public partial class IdentityManagerClient
        : SecuredApiClientBase<IdentityManagerClientOptions, IConnectorTokenProvider>,
          IIdentityManagerClient
    {

        /// <summary>
        /// Sends the model as the request body and accessLevel as a query argument; with
        /// ignoreHttpErrors false a non-success status throws instead of being deserialized.
        /// </summary>
        public async Task<RightObjectGroupModel> CreateRightsObjectGroupsAsync(RightObjectGroupModelCreate model, DataAccessLevel accessLevel, CancellationToken ct = default(CancellationToken))
        {
            if (model == null)
                throw new ArgumentNullException(nameof(model));

            // Checked before logging and authentication, so an already cancelled call does no
            // token or network work.
            ct.ThrowIfCancellationRequested();
            var url = $"{ApiVersionPrefix}/RightObjectGroups";
            Logger.LogDebug($"Create RightsObjectGroup to {this.CombineUri(url)}");

            // The inner await yields the request with authentication and headers applied; the
            // outer await sends it and reads the response as RightObjectGroupModel.
            var res = await (await AddAuthenticationAndHeaders(Client.PostAsync(url), ct))
                          .WithBody(model)
                          .WithArgument("accessLevel", accessLevel)
                          .WithOptions(ignoreHttpErrors: false)
                          .WithCancellationToken(ct)
                          .AddDefaultRetryPolicy()
                          .As<RightObjectGroupModel>();

            return res;
        }

        public async Task<RightObjectGroupModel> UpdateRightsObjectGroupAsync(string groupId, RightObjectGroupModelUpdate model, DataAccessLevel accessLevel, CancellationToken ct = default(CancellationToken))
        {
            // IsNullOrEmpty also rejects an empty id, which still raises ArgumentNullException
            // rather than ArgumentException.
            if (string.IsNullOrEmpty(groupId))
                throw new ArgumentNullException(nameof(groupId));

            if (model == null)
                throw new ArgumentNullException(nameof(model));

            ct.ThrowIfCancellationRequested();
            // Escaping keeps reserved characters in the id from changing the path, so "a/b" is
            // sent as "a%2Fb" and stays one segment.
            var url = $"{ApiVersionPrefix}/RightObjectGroups/{Uri.EscapeDataString(groupId)}";
            Logger.LogDebug($"Update RightsObjectGroup to {this.CombineUri(url)}");

            var res = await (await AddAuthenticationAndHeaders(Client.PutAsync(url), ct))
                          .WithBody(model)
                          .WithArgument("accessLevel", accessLevel)
                          .WithOptions(ignoreHttpErrors: false)
                          .WithCancellationToken(ct)
                          .AddDefaultRetryPolicy()
                          .As<RightObjectGroupModel>();

            return res;
        }

        /// <summary>
        /// Sends no body; accessLevel and includeOptions travel as query arguments, and the whole
        /// result comes back as one CollectionResult.
        /// </summary>
        public async Task<CollectionResult<RightObjectGroupModelSummary>> GetAllRightsObjectGroupsAsync(DataAccessLevel accessLevel, bool includeOptions=false, CancellationToken ct = default(CancellationToken))
        {
            ct.ThrowIfCancellationRequested();
            var url = $"{ApiVersionPrefix}/RightObjectGroups";
            Logger.LogDebug($"Retrieving data from {this.CombineUri(url)}");

            var req = await (await AddAuthenticationAndHeaders(Client.GetAsync(url), ct))
                                .WithArgument("accessLevel", accessLevel)
                                .WithArgument("includeOptions", includeOptions)
                                .WithOptions(ignoreHttpErrors: false)
                                .WithCancellationToken(ct)
                                .AddDefaultRetryPolicy()
                                .As<CollectionResult<RightObjectGroupModelSummary>>();

            return req;
        }

        /// <summary>
        /// Whether a missing group gives null or an error is decided by GetSingleResultAsync from
        /// acceptNotFound, which defaults to true.
        /// </summary>
        public async Task<RightObjectGroupModel?> GetRightsObjectGroupsByCodeAsync(string code, DataAccessLevel accessLevel, bool includeOptions=false, bool acceptNotFound = true, CancellationToken ct = default(CancellationToken))
        {
            if (string.IsNullOrEmpty(code))
                throw new ArgumentNullException(nameof(code));

            ct.ThrowIfCancellationRequested();
            var url = $"{ApiVersionPrefix}/RightObjectGroups/ByCode/{Uri.EscapeDataString(code)}";
            Logger.LogDebug($"Retrieving data from {this.CombineUri(url)}");

            // Only the authentication step is awaited here; the request is not sent, so the helper
            // decides how the response is read.
            var reqMessage = await AddAuthenticationAndHeaders(Client.GetAsync(url), ct);
            var req = reqMessage
                            .WithArgument("accessLevel", accessLevel)
                            .WithArgument("includeOptions", includeOptions)
                            .WithOptions(ignoreHttpErrors: false)
                            .WithCancellationToken(ct)
                            .AddDefaultRetryPolicy();


            // The same cancellation token is passed to the helper as well as attached to the
            // request.
            return await GetSingleResultAsync<RightObjectGroupModel>(req, acceptNotFound, ct);
        }

        /// <summary>
        /// Same flow as the lookup by code, but the id is placed directly under RightObjectGroups
        /// instead of under ByCode.
        /// </summary>
        public async Task<RightObjectGroupModel?> GetRightsObjectGroupByIdAsync(string groupId, DataAccessLevel accessLevel, bool includeOptions=false, bool acceptNotFound = true, CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(groupId))
                throw new ArgumentNullException(nameof(groupId));

            ct.ThrowIfCancellationRequested();
            var url = $"{ApiVersionPrefix}/RightObjectGroups/{Uri.EscapeDataString(groupId)}";
            Logger.LogDebug($"Retrieving data from {this.CombineUri(url)}");

            var reqMessage = await AddAuthenticationAndHeaders(Client.GetAsync(url), ct);
            var req = reqMessage
                           .WithArgument("accessLevel", accessLevel)
                           .WithArgument("includeOptions", includeOptions)
                           .WithOptions(ignoreHttpErrors: false)
                           .WithCancellationToken(ct)
                           .AddDefaultRetryPolicy();


            return await GetSingleResultAsync<RightObjectGroupModel>(req, acceptNotFound, ct);
        }

        /// <summary>
        /// The caller picks TOptionModel, any type deriving from RightsObjectGroupOptionsModel, and
        /// the response body is deserialized into that type.
        /// </summary>
        public async Task<TOptionModel?> GetRightsObjectGroupOptionsAsync<TOptionModel>(string groupId, string optionsId, DataAccessLevel accessLevel, CancellationToken ct = default)
            where TOptionModel : RightsObjectGroupOptionsModel
        {
            ct.ThrowIfCancellationRequested();
            // Both ids are escaped separately and form two path segments under
            // RightObjectGroupOptions.
            var url = $"{ApiVersionPrefix}/RightObjectGroupOptions/{Uri.EscapeDataString(groupId)}/{Uri.EscapeDataString(optionsId)}";
            Logger.LogDebug($"Retrieving data from {this.CombineUri(url)}");

            // Unlike the other lookups, no retry policy is added and the body is read directly
            // rather than through GetSingleResultAsync.
            var req = await (await AddAuthenticationAndHeaders(Client.GetAsync(url), ct))
                                .WithArgument("accessLevel", accessLevel)
                                .WithOptions(ignoreHttpErrors: false)
                                .WithCancellationToken(ct)
                                .As<TOptionModel>();

            return req;
        }

    }
}
