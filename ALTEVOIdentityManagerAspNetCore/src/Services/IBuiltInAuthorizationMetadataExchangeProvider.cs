using ALTEVO.IdentityManager.Connector;
using ALTEVO.IdentityManager.Contracts.MetadataImports;
using System.Reflection;
using System.Text.Json;

namespace ALTEVO.IdentityManager.AspNetCore.Services;

/// <summary>
/// Imports the built-in roles, protected API objects and role permissions of an application into
/// the identity service, from models, from a builder callback or from embedded resources.
/// </summary>
public interface IBuiltInAuthorizationMetadataExchangeProvider
{
    /// <summary>
    /// Import apis rights objects
    /// </summary>
    /// <param name="applicationCode"></param>
    /// <param name="applicationCodeVersion"></param>
    /// <param name="apiMetadataBuilderHandler"></param>
    /// <param name="ct"></param>
    /// <returns></returns>
    Task<BuiltInRightsObjectImportModel> ImportApiRightsObjectsAsync(
        string applicationCode,
        string applicationCodeVersion,
        Action<ApiAuthorizationMetadataBuilder> apiMetadataBuilderHandler,
        CancellationToken ct);

    /// <summary>
    /// Import apis rights objects from model
    /// </summary>
    /// <param name="model"></param>
    /// <param name="ct"></param>
    /// <returns></returns>
    Task<BuiltInRightsObjectImportModel> ImportApiRightsObjectsAsync(
        ApplicationRightsObjectsDefinition model,
        CancellationToken ct);

    /// <summary>
    /// Import rights objects authorizations
    /// </summary>
    /// <param name="model"></param>
    /// <param name="ct"></param>
    /// <returns></returns>
    Task<BuiltInRightsObjectImportModel> ImportRightsObjectsAsync(
        ApplicationRightsObjectsDefinition model,
        CancellationToken ct);

    /// <summary>
    /// Import authorizations
    /// </summary>
    /// <param name="model"></param>
    /// <param name="ct"></param>
    /// <returns></returns>
    Task<BuiltInRoleImportModel> ImportBuiltInRolesAsync(
        ApplicationRolesDefinition model,
        CancellationToken ct);


    /// <summary>
    /// Import authorizations
    /// </summary>
    /// <param name="embeddedResourceAssembly"></param>
    /// <param name="embeddedResourceName"></param>
    /// <param name="ct"></param>
    /// <returns></returns>
    Task<BuiltInRoleImportModel> ImportBuiltInRolesAsync(
        Assembly embeddedResourceAssembly,
        string embeddedResourceName,
        CancellationToken ct);

    /// <summary>
    /// Import autorizations
    /// </summary>
    /// <param name="embeddedResourceAssembly"></param>
    /// <param name="embeddedResourceName"></param>
    /// <param name="ct"></param>
    /// <returns></returns>
    /// <exception cref="Exception"></exception>
    Task<BuiltInRoleAuthorizationImportModel> ImportBuiltInRoleAuthorizationsAsync(
        Assembly embeddedResourceAssembly,
        string embeddedResourceName,
        CancellationToken ct);

    /// <summary>
    /// Import role authorizations
    /// </summary>
    /// <param name="model"></param>
    /// <param name="ct"></param>
    /// <returns></returns>
    Task<BuiltInRoleAuthorizationImportModel> ImportBuiltInRoleAuthorizationsAsync(
        ApplicationRoleAuthorizationDefinition model,
        CancellationToken ct);
}
