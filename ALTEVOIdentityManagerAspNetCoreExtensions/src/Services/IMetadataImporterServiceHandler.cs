/*
 * Declares the calls used for metadata import: reading or creating a right object group at a given
 * data access level, and two checks keyed by application code, feature code and either a content
 * hash or a version.
 */
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.IdentityManager.Contracts;

namespace ALTEVO.IdentityManager.AspNetCore.Extensions.Services;

public interface IMetadataImporterServiceHandler
{
    Task<RightObjectGroupModel?> RightsObjectGroupGetByCodeAsync(string applicationCode, DataAccessLevel accessLevel, bool includeOptions, CancellationToken ct);
    Task<RightObjectGroupModel?> RightsObjectGroupCreateAsync(RightObjectGroupModelCreate groupCreateModel, DataAccessLevel accessLevel, CancellationToken ct);

    Task<bool> CheckRightObjectsDefinitionAsync(string applicationCode, string featureCode, string contentHash, CancellationToken ct);

    Task<bool> CheckRoleAuthorizationDefinitionAsync(string applicationCode, string featureCode, string version, CancellationToken ct);

}

public enum MetadataCodeEnum
{
    Authorization
}
