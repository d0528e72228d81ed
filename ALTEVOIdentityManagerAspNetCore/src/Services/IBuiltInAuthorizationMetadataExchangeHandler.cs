/*
 * Declares the calls that import an application's authorization metadata: role definitions, rights
 * objects definitions and role authorization definitions. Each call returns its own import model.
 * It also declares a check that takes an application code, a feature code and a version and
 * returns a bool.
 */
using ALTEVO.IdentityManager.Connector;
using ALTEVO.IdentityManager.Contracts.MetadataImports;

namespace ALTEVO.IdentityManager.AspNetCore.Services;

public interface IBuiltInAuthorizationMetadataExchangeHandler
{
    Task<BuiltInRoleImportModel> ImportRolesDefinitionAsync(
        ApplicationRolesDefinition definition,
        CancellationToken ct = default);

    Task<bool> CheckRightObjectsDefinitionAsync(
        string applicationCode,
        string featureCode,
        string version,
        CancellationToken ct = default);

    Task<BuiltInRightsObjectImportModel> ImportRightsObjectsDefinitionAsync(
        ApplicationRightsObjectsDefinition definition,
        CancellationToken ct = default);

    Task<BuiltInRoleAuthorizationImportModel> ImportRoleAuthorizationDefinitionAsync(
        ApplicationRoleAuthorizationDefinition definition,
        CancellationToken ct = default);
}
