// The permission repositories the two facades are built on (maker's own, lost): a host registers
// them over its persistence (034/036) behind IDbScopeSelector.
using ALTEVO.Core.Domain;
using ALTEVO.Core.Persistence;

namespace ALTEVO.IdentityManager.Authorization.Repositories
{
    /// <summary>Permissions of the documents of one entity type, stored as <see cref="DocumentPermission"/>.</summary>
    public interface IDocumentPermissionRepository<TEntity> : IRepository<DocumentPermission>
        where TEntity : class, IEntity
    {
    }

    /// <summary>Permissions of the documents of one entity type, stored as <see cref="DocumentPermission{TEntity}"/>.</summary>
    public interface IDocumentPermissionTypedRepository<TEntity> : IRepository<DocumentPermission<TEntity>>
        where TEntity : class, IProtectedEntity
    {
    }
}
