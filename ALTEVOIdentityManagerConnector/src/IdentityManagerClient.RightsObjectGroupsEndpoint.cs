/*
 * Sends create and update requests for right object groups to the Identity Manager API. Each
 * method validates its inputs, checks cancellation, builds the resource path under
 * ApiVersionPrefix and lets AddAuthenticationAndHeaders prepare the Pathoschild request. It then
 * attaches the model as body and the access level as a query argument, applies the default retry
 * policy and deserializes the returned RightObjectGroupModel.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.Extensions;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.IdentityManager.Connector.Options;
using ALTEVO.IdentityManager.Contracts;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;

namespace ALTEVO.IdentityManager.Connector;

public partial class  IdentityManagerClient : IIdentityManagerClientRightsObjectGroupsEndpoint
{
    async Task<RightObjectGroupModel> IIdentityManagerClientRightsObjectGroupsEndpoint.CreateAsync(RightObjectGroupModelCreate model, DataAccessLevel accessLevel, CancellationToken ct)
    {
        // The model is checked before the cancellation token, so a null model throws
        // ArgumentNullException even when ct is already cancelled.
        if (model == null)
            throw new ArgumentNullException(nameof(model));
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/RightObjectGroups";
        Logger.LogDebug("Create RightsObjectGroup to {Url}", CombineUri(resource));

        // AddAuthenticationAndHeaders is awaited first because it hands back the prepared request
        // asynchronously; body, accessLevel argument, options and token are chained onto that
        // result.
        var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource), ct))
            .WithBody(model)
            .WithArgument("accessLevel", accessLevel)
            .WithOptions(false)
            .WithCancellationToken(ct);

        return await request.AddDefaultRetryPolicy().As<RightObjectGroupModel>();
    }

    async Task<RightObjectGroupModel> IIdentityManagerClientRightsObjectGroupsEndpoint.UpdateAsync(string groupId, RightObjectGroupModelUpdate model, DataAccessLevel accessLevel, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(groupId))
            throw new ArgumentNullException(nameof(groupId));
        if (model == null)
            throw new ArgumentNullException(nameof(model));
        ct.ThrowIfCancellationRequested();

        // The id is escaped so it stays a single path segment: a groupId of a/b becomes a%2Fb
        // rather than adding a level to the path.
        var resource = $"{ApiVersionPrefix}/RightObjectGroups/{Uri.EscapeDataString(groupId)}";
        Logger.LogDebug("Update RightsObjectGroup to {Url}", CombineUri(resource));

        var request = (await AddAuthenticationAndHeaders(Client.PutAsync(resource), ct))
            .WithBody(model)
            .WithArgument("accessLevel", accessLevel)
            .WithOptions(false)
            .WithCancellationToken(ct);

        return await request.AddDefaultRetryPolicy().As<RightObjectGroupModel>();
    }
}
