/*
 * Calls the Identity Manager HTTP API through the fluent client held in Client. It covers a
 * filtered person-account search, a lookup of a role's members that first resolves the role code
 * to its Id, and three POSTs that submit built-in metadata definitions. Every method checks the
 * cancellation token, builds a path under ApiVersionPrefix and logs the combined URI. It then
 * passes the request through AddAuthenticationAndHeaders before deserializing the response body
 * with As<T>.
 */
using ALTEVO.Core.ApiConnector.Extensions;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.IdentityManager.Contracts.Filters;
using ALTEVO.IdentityManager.Contracts.MetadataImports;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Primitives;
using Pathoschild.Http.Client;
using IConnectorTokenProvider = ALTEVO.Core.ApiConnector.IConnectorTokenProvider;
using IdentityManagerClientOptions = ALTEVO.IdentityManager.Connector.Options.IdentityManagerClientOptions;

namespace ALTEVO.IdentityManager.Connector
{
    public partial class IdentityManagerClient : ALTEVO.Core.ApiConnector.SecuredApiClientBase<IdentityManagerClientOptions, IConnectorTokenProvider>, 
        IIdentityManagerClient,
        IIdentityManagerClientApplicationsEndpoint, 
        IIdentityManagerClientAuthorizationEndpoint, 
        IIdentityManagerClientRightsObjectGroupsEndpoint, 
        IIdentityManagerClientLicensesEndpoint, 
        IIdentityManagerClientAccountEndpoint, 
        IIdentityManagerClientProcessEndpoint,
        IIdentityManagerClientRightsObjectGroupOptionsEndpoint,
        IIdentityManagerClientRolesEndpoint,
        IIdentityManagerClientTenantRequestsEndpoint
    {
        async Task<CollectionResult<PersonAccountFlatModel>> IIdentityManagerClientAccountEndpoint.Search(PersonAccountFilter filter, CancellationToken ct)
        {
            // A cancelled token throws OperationCanceledException here, before anything is logged
            // or sent.
            ct.ThrowIfCancellationRequested();
            string uri = $"{ApiVersionPrefix}/PersonAccounts/flat";
            Logger.LogDebug($"Retrieving data from {CombineUri(uri)}");

            // With interpretNotSuccessAsError set to false, a non-success status does not throw,
            // and As<T> still deserializes whatever body comes back, so callers see no exception
            // for an error reply.
            IRequest request = (await AddAuthenticationAndHeaders(Client.GetAsync(uri), ct)).WithOptions(interpretNotSuccessAsError: false).WithCancellationToken(ct);

            // WithArguments turns the filter's properties into query-string arguments on this GET.
            CollectionResult<PersonAccountFlatModel> response = await request.WithArguments(filter).As<CollectionResult<PersonAccountFlatModel>>();

            return response;
        }

        async Task<CollectionResult<RolePersonAccountModel>> IIdentityManagerClientRolesEndpoint.SearchRolePersonAccounts(string roleCode, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            // The code is escaped so that reserved characters stay inside one path segment; for
            // example, "A/B" becomes "A%2FB". A null code makes EscapeDataString throw
            // ArgumentNullException.
            string uri = $"{ApiVersionPrefix}/Roles/{Uri.EscapeDataString(roleCode)}/byCode";
            Logger.LogDebug($"Retrieving data from {CombineUri(uri)}");

            // Unlike Search, this keeps the client's default error handling, so a non-success
            // status on the lookup throws rather than returning a result.
            IRequest request = (await AddAuthenticationAndHeaders(Client.GetAsync(uri), ct)).WithCancellationToken(ct);

            RoleModel role = await request.As<RoleModel>();

            // The token is checked again between the two requests, so a cancellation raised during
            // the first lookup stops the second one from being sent.
            ct.ThrowIfCancellationRequested();
            // The member list is addressed by the Id from the first response, not by the code the
            // caller passed in.
            uri = $"{ApiVersionPrefix}/Roles/{Uri.EscapeDataString(role.Id)}/personAccounts";
            Logger.LogDebug($"Retrieving data from {CombineUri(uri)}");

            request = (await AddAuthenticationAndHeaders(Client.GetAsync(uri), ct)).WithCancellationToken(ct);

            CollectionResult<RolePersonAccountModel> response = await request.As<CollectionResult<RolePersonAccountModel>>();

            return response;
        }

        async Task<BuiltInRightsObjectImportModel> IIdentityManagerClientProcessEndpoint.PostBuiltInRightsObjectsImport(ApplicationRightsObjectsDefinition definition, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            string uri = $"{ApiVersionPrefix}/Process/ImportBuiltInRightsObjects";
            Logger.LogInformation($"Update metadata of Rights objects {CombineUri(uri)}");

            // The definition is sent as the POST body. A non-success status does not throw, and
            // AddDefaultRetryPolicy is applied last, after the options and the cancellation token.
            IRequest request = (await AddAuthenticationAndHeaders(Client.PostAsync(uri, definition), ct))
                .WithOptions(interpretNotSuccessAsError: false)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy();

            BuiltInRightsObjectImportModel response = await request.As<BuiltInRightsObjectImportModel>();

            return response;
        }

        async Task<BuiltInRoleAuthorizationImportModel> IIdentityManagerClientProcessEndpoint.PostBuiltInRoleAuthorizationsImport(ApplicationRoleAuthorizationDefinition definition, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            string uri = $"{ApiVersionPrefix}/Process/ImportBuiltInRoleAuthorizations";
            Logger.LogInformation($"Update metadata of Role authorizations {CombineUri(uri)}");

            // Uses the same pipeline as the rights-object import: the definition is the body, a
            // non-success status does not throw, and the default retry policy is added last.
            IRequest request = (await AddAuthenticationAndHeaders(Client.PostAsync(uri, definition), ct))
                .WithOptions(interpretNotSuccessAsError: false)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy();

            BuiltInRoleAuthorizationImportModel response = await request.As<BuiltInRoleAuthorizationImportModel>();

            return response;
        }

        async Task<BuiltInRoleImportModel> IIdentityManagerClientProcessEndpoint.PostBuiltInRolesImport(ApplicationRolesDefinition definition, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            string uri = $"{ApiVersionPrefix}/Process/ImportBuiltInRoles";
            Logger.LogInformation($"Update metadata of Roles {CombineUri(uri)}");

            // Again the same pipeline, with the roles definition as the body, so error replies are
            // deserialized rather than thrown.
            IRequest request = (await AddAuthenticationAndHeaders(Client.PostAsync(uri, definition), ct))
                .WithOptions(interpretNotSuccessAsError: false)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy();

            BuiltInRoleImportModel response = await request.As<BuiltInRoleImportModel>();

            return response;
        }
    }
}
