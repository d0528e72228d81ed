/*
 * Forwards the four metadata calls (check rights definition, import rights objects, import role
 * authorizations, import roles) to the identity manager client. Each call goes through
 * ApiClientHelper.GetResultOrThrowErrorWithDetailsAsync, which receives a factory that wraps the
 * message and the ApiException in a plain Exception. Callers therefore see a generic Exception,
 * with the ApiException as its InnerException, rather than the client's own exception type.
 */
using System.Text.Json;

using ALTEVO.Core.ApiConnector;
using ALTEVO.IdentityManager.Connector;
using ALTEVO.IdentityManager.Contracts.MetadataImports;
using Pathoschild.Http.Client;

namespace ALTEVO.IdentityManager.AspNetCore.Services
{
    public class BuiltInAuthorizationMetadataExchangeHandler : IBuiltInAuthorizationMetadataExchangeHandler
    {
        public BuiltInAuthorizationMetadataExchangeHandler(IIdentityManagerClient client)
        {
            Client = client;
        }

        public IIdentityManagerClient Client { get; }

        /// <summary>
        /// Returns the client's answer on whether the definition stored for this application,
        /// feature and version is current. The provider treats true as permission to skip the
        /// import.
        /// </summary>
        public async Task<bool> CheckRightObjectsDefinitionAsync(string applicationCode, string featureCode, string version, CancellationToken ct = default)
        {
            bool result = await ApiClientHelper.GetResultOrThrowErrorWithDetailsAsync(() => Client.CheckRightObjectsDefinitionAsync(applicationCode, featureCode, version, ct),
                (string msg, ApiException ex) =>
                {
                    // The ApiException is kept as InnerException so that response details stay
                    // reachable after rewrapping.
                    return new Exception(msg, ex);
                });
            return result;
        }
        /// <summary>
        /// The result model carries Error and ErrorMessage fields, which the provider inspects
        /// after this call returns.
        /// </summary>
        public async Task<BuiltInRightsObjectImportModel> ImportRightsObjectsDefinitionAsync(ApplicationRightsObjectsDefinition definition, CancellationToken ct = default)
        {
            BuiltInRightsObjectImportModel result = await ApiClientHelper.GetResultOrThrowErrorWithDetailsAsync(() => Client.ImportRightsObjectsDefinitionAsync(definition, ct),
                (string msg, ApiException ex) =>
                {
                    return new Exception(msg, ex);
                });
            return result;
        }
        public async Task<BuiltInRoleAuthorizationImportModel> ImportRoleAuthorizationDefinitionAsync(ApplicationRoleAuthorizationDefinition definition, CancellationToken ct = default)
        {
            BuiltInRoleAuthorizationImportModel result = await ApiClientHelper.GetResultOrThrowErrorWithDetailsAsync(() => Client.ImportRoleAuthorizationDefinitionAsync(definition, ct),
                (string msg, ApiException ex) =>
                {
                    return new Exception(msg, ex);
                });
            return result;
        }
        /// <summary>
        /// Same wrapping as the other calls. The role import result is passed to the caller
        /// unchanged, without inspecting its error fields here.
        /// </summary>
        public async Task<BuiltInRoleImportModel> ImportRolesDefinitionAsync(ApplicationRolesDefinition definition, CancellationToken ct = default)
        {
            BuiltInRoleImportModel result = await ApiClientHelper.GetResultOrThrowErrorWithDetailsAsync(() => Client.ImportRolesDefinitionAsync(definition, ct),
                (string msg, ApiException ex) =>
                {
                    return new Exception(msg, ex);
                });
            return result;

        }
    }
}
