/*
 * Contract for reading, replacing, adding, removing and checking role-based permissions on a
 * single document of TEntity. Every call names the acting user, the application code, the data
 * access level and the document id, so one implementation can serve several applications and
 * storage scopes. The bool results report whether the operation did or changed something, as each
 * implementation defines it.
 */
using System.Linq.Expressions;
using System.Security.Claims;
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.IdentityManager.Primitives.Authorization;

namespace ALTEVO.IdentityManager.Authorization;

/// <summary>
/// The constraint here is only IEntity; DocumentPermissionTypedFacadeBase narrows it to
/// IProtectedEntity.
/// </summary>
public interface IDocumentPermissionFacade<TEntity> where TEntity : class, Core.Domain.IEntity
{
    Task<CollectionResult<DocumentPermissionModel>> GetDocumentPermissionsAsync(ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, CancellationToken ct = default);
    Task<bool> CreateDocumentPermissionsAsync(ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, DocumentPermissionModelSet model, CancellationToken ct = default);
    Task<bool> DeleteDocumentPermissionsAsync(ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, CancellationToken ct = default);
    Task<bool> SetDocumentPermissionsAsync(ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, DocumentPermissionModelSet model, CancellationToken ct = default);
    Task<bool> AddDocumentPermissionAsync(ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, DocumentPermissionModelAdd model, CancellationToken ct = default);
    Task<bool> RemoveDocumentPermissionAsync(ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, DocumentPermissionModelRemove model, CancellationToken ct = default);
    Task<bool> CheckDocumentPermissionAsync(ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, Permission permission, CancellationToken ct = default);
}
