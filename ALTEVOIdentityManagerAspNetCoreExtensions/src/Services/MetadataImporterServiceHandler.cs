/*
 * Forwards each call unchanged to the identity manager client given to the constructor. This
 * covers right-object group lookup and creation, and the two definition-version checks made before
 * built-in metadata is imported. Nothing is cached, retried or caught here.
 */
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.IdentityManager.Connector;
using ALTEVO.IdentityManager.Contracts;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.IdentityManager.AspNetCore.Extensions.Services;

public class MetadataImporterServiceHandler : IMetadataImporterServiceHandler
{
    public MetadataImporterServiceHandler(IIdentityManagerClient client)
    {
        Client = client;
    }
    
    public IIdentityManagerClient Client { get; }

    public async Task<RightObjectGroupModel> RightsObjectGroupGetByCodeAsync(
        string applicationCode, 
        DataAccessLevel accessLevel, 
        bool includeOptions, 
        CancellationToken ct)
    {
        // Exceptions from the client reach the caller as thrown; the seeding code treats an
        // ApiException with status 404 from this call as a missing group.
        return await Client.RightsObjectGroups.GetByCodeAsync(applicationCode, accessLevel, includeOptions, ct);
    }

    public async Task<RightObjectGroupModel> RightsObjectGroupCreateAsync(
        RightObjectGroupModelCreate groupCreateModel,
        DataAccessLevel accessLevel,
        CancellationToken ct)
    {
        return await Client.RightsObjectGroups.CreateAsync(groupCreateModel, accessLevel, ct);
    }

    /// <summary>
    /// The boolean is the client's answer as is; the seeding code imports only when it is false.
    /// </summary>
    public async Task<bool> CheckRightObjectsDefinitionAsync(string applicationCode, string featureCode, string contentHash, CancellationToken ct)
    {
        return await Client.CheckRightObjectsDefinitionAsync(applicationCode, featureCode, contentHash, ct);
    }

    public async Task<bool> CheckRoleAuthorizationDefinitionAsync(string applicationCode, string featureCode, string version, CancellationToken ct)
    {
        return await Client.CheckRoleAuthorizationDefinitionAsync(applicationCode, featureCode, version, ct);
    }
}
