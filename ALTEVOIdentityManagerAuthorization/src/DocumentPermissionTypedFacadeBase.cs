/*
 * Manages role-based permission rows attached to one protected document and keeps the document's
 * Protected flag in step with them. Every operation first asks the derived class to resolve the
 * document into an entity and the Id used as its key. It then picks the permission repository for
 * the shared or non-shared scope, deletes or adds rows, commits through the repository's unit of
 * work when there is one, and finally lets the entity change its flag. Only when the flag actually
 * changes is the derived class asked to persist the document. Document lookup, saving and
 * permission checks are left to derived classes.
 */
using System.Security.Claims;
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Multitenancy.Persistence;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Persistence;
using ALTEVO.IdentityManager.Authorization.Repositories;
using ALTEVO.IdentityManager.Primitives.Authorization;

namespace ALTEVO.IdentityManager.Authorization;

public abstract class DocumentPermissionTypedFacadeBase<TEntity> : IDocumentPermissionFacade<TEntity> where TEntity : class, IProtectedEntity
{
    protected DocumentPermissionTypedFacadeBase(IDbScopeSelector<IDocumentPermissionTypedRepository<TEntity>> permissionRepository)
    {
        PermissionRepository = permissionRepository;
    }

    /// <summary>
    /// Resolves a repository per data scope; callers pass true only when the access level is
    /// Shared, so every other access level gets the same non-shared repository.
    /// </summary>
    protected IDbScopeSelector<IDocumentPermissionTypedRepository<TEntity>> PermissionRepository { get; }

    /// <summary>
    /// Derived classes turn the incoming document id into the entity plus the Id that permission
    /// rows are keyed by; every method below filters and writes rows by that returned Id, not by
    /// the raw documentId argument.
    /// </summary>
    protected abstract TPermissionEntityTuple CheckIfDocumentExistsAndGetInstance(string applicationCode, DataAccessLevel accessLevel, string documentId);

    public Task<CollectionResult<DocumentPermissionModel>> GetDocumentPermissionsAsync(ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, CancellationToken ct = default)
    {
        var entity = this.CheckIfDocumentExistsAndGetInstance(applicationCode, accessLevel, documentId);

        // An unprotected document reports no permissions without touching the permission
        // repository, even if rows for it still exist.
        if (!entity.Entity.Protected)
        {
            return Task.FromResult(new CollectionResult<DocumentPermissionModel>()
            {
                Items = Array.Empty<DocumentPermissionModel>(),
                TotalCount = 0,
            });
        }

        // Rows are matched on application code and resolved Id; AsEnumerable switches to in-memory
        // evaluation so the private ConvertToModel mapping runs after the query rather than inside
        // it. TotalCount is the array length, so the result is never paged.
        var documentPermissions = (this.PermissionRepository.GetRepository(accessLevel == DataAccessLevel.Shared) as IReadOnlyRepository<DocumentPermission<TEntity>>).Get(item => item.ApplicationCode == applicationCode && item.DocumentId == entity.Id)
            .AsEnumerable()
            .Select(ConvertToModel).ToArray();

        return Task.FromResult(new CollectionResult<DocumentPermissionModel>
        {
            Items = documentPermissions,
            TotalCount = documentPermissions.Length,
        });
    }

    /// <summary>
    /// Copies only document id, role code and permissions; the row's own id and application code
    /// are not carried over.
    /// </summary>
    private DocumentPermissionModel ConvertToModel(DocumentPermission<TEntity> instance)
    {
        return new DocumentPermissionModel()
        {
            DocumentId = instance.DocumentId,
            RoleCode = instance.RoleCode,
            Permissions = instance.Permissions,
        };
    }

    public async Task<bool> CreateDocumentPermissionsAsync(ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, DocumentPermissionModelSet model, CancellationToken ct = default)
    {
        var entity = this.CheckIfDocumentExistsAndGetInstance(applicationCode, accessLevel, documentId);

        var permissionRepository = this.PermissionRepository.GetRepository(accessLevel == DataAccessLevel.Shared);

        // hard delete old permissions if there are any
        var deleted = await permissionRepository.DeleteAsync(item => item.ApplicationCode == applicationCode && item.DocumentId == entity.Id, ct);
        // The commit happens only when something was deleted and the repository exposes a unit of
        // work; with no unit of work no completion call is made here.
        if (deleted && permissionRepository.UnitOfWork != null)
        {
            await permissionRepository.UnitOfWork.CompleteAsync();
        }

        // add new permissions
        var permissions = new List<DocumentPermission<TEntity>>();
        // Each key/value entry yields one row whose key is the role code and whose value is copied
        // to an array. For example, two role codes holding two and one permissions produce two
        // rows with two and one permissions.
        foreach (var roleCodeWithPermissions in model.RoleCodesWithPermissions)
        {
            var permission = new DocumentPermission<TEntity>(Guid.NewGuid(), user)
            {
                ApplicationCode = applicationCode,
                DocumentId = entity.Id,
                RoleCode = roleCodeWithPermissions.Key,
                Permissions = roleCodeWithPermissions.Value.ToArray(),
            };
            permissions.Add(permission);
        }

        // With an empty set nothing is inserted, yet the steps below still mark the document
        // protected, leaving it protected with no permission rows.
        if (permissions.Any())
        {
            permissionRepository.AddMany(permissions);
            if (permissionRepository.UnitOfWork != null)
            {
                await permissionRepository.UnitOfWork.CompleteAsync();
            }
        }

        // mark entity with IProtectedEntity interface as protected
        var flagChanged = entity.Entity.MarkAsProtected(user);
        // MarkAsProtected reports whether the flag changed; the document is saved only then, so
        // repeating the call on an already protected document costs no document write.
        if (flagChanged)
        {
            await this.UpdateProtectedFlagOnDocumentAsync(accessLevel, entity, ct);
        }

        // Returns true whenever the steps complete, whether or not anything was deleted or the
        // flag changed.
        return true;
    }

    /// <summary>
    /// Runs the same replace-all steps as CreateDocumentPermissionsAsync: deletes every row for the
    /// document, inserts one row per role entry, then marks the document protected.
    /// </summary>
    public async Task<bool> SetDocumentPermissionsAsync(ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, DocumentPermissionModelSet model, CancellationToken ct = default)
    {
        var entity = this.CheckIfDocumentExistsAndGetInstance(applicationCode, accessLevel, documentId);

        var permissionRepository = this.PermissionRepository.GetRepository(accessLevel == DataAccessLevel.Shared);

        // hard delete old permissions if there are any
        var deleted = await permissionRepository.DeleteAsync(item => item.ApplicationCode == applicationCode && item.DocumentId == entity.Id, ct);
        if (deleted && permissionRepository.UnitOfWork != null)
        {
            await permissionRepository.UnitOfWork.CompleteAsync();
        }

        // add new permissions
        var permissions = new List<DocumentPermission<TEntity>>();
        foreach (var roleCodeWithPermissions in model.RoleCodesWithPermissions)
        {
            var permission = new DocumentPermission<TEntity>(Guid.NewGuid(), user)
            {
                ApplicationCode = applicationCode,
                DocumentId = entity.Id,
                RoleCode = roleCodeWithPermissions.Key,
                Permissions = roleCodeWithPermissions.Value.ToArray(),
            };
            permissions.Add(permission);
        }

        if (permissions.Any())
        {
            permissionRepository.AddMany(permissions);
            if (permissionRepository.UnitOfWork != null)
            {
                await permissionRepository.UnitOfWork.CompleteAsync();
            }
        }

        // mark entity with IProtectedEntity interface as protected
        var flagChanged = entity.Entity.MarkAsProtected(user);
        if (flagChanged)
        {
            await this.UpdateProtectedFlagOnDocumentAsync(accessLevel, entity, ct);
        }

        return true;
    }

    public async Task<bool> DeleteDocumentPermissionsAsync(ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, CancellationToken ct = default)
    {
        var entity = this.CheckIfDocumentExistsAndGetInstance(applicationCode, accessLevel, documentId);

        var permissionRepository = this.PermissionRepository.GetRepository(accessLevel == DataAccessLevel.Shared);

        // hard delete old permissions if there are any
        var deleted = await permissionRepository.DeleteAsync(item => item.ApplicationCode == applicationCode && item.DocumentId == entity.Id, ct);
        if (deleted && permissionRepository.UnitOfWork != null)
        {
            await permissionRepository.UnitOfWork.CompleteAsync();
        }

        // mark entity with IProtectedEntity interface as unprotected
        var flagChanged = entity.Entity.MarkAsUnprotected(user);
        if (flagChanged)
        {
            await this.UpdateProtectedFlagOnDocumentAsync(accessLevel, entity, ct);
        }

        // True when rows were removed or the flag flipped; false only when the document had no
        // rows and was already unprotected.
        return deleted || flagChanged;
    }

    /// <summary>
    /// Replaces the row for a single role: rows with the same application code, document Id and
    /// role code are deleted first, so repeating the call leaves one row for that role rather than
    /// duplicates.
    /// </summary>
    public async Task<bool> AddDocumentPermissionAsync(ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, DocumentPermissionModelAdd model, CancellationToken ct = default)
    {
        var entity = this.CheckIfDocumentExistsAndGetInstance(applicationCode, accessLevel, documentId);

        var permissionRepository = this.PermissionRepository.GetRepository(accessLevel == DataAccessLevel.Shared);

        // hard delete old permission if there is any
        var deleted = await permissionRepository.DeleteAsync(item => item.ApplicationCode == applicationCode && item.DocumentId == entity.Id && item.RoleCode == model.RoleCode, ct);
        if (deleted && permissionRepository.UnitOfWork != null)
        {
            await permissionRepository.UnitOfWork.CompleteAsync();
        }

        // add new permissions
        var permission = new DocumentPermission<TEntity>(Guid.NewGuid(), user)
        {
            ApplicationCode = applicationCode,
            DocumentId = entity.Id,
            RoleCode = model.RoleCode,
            Permissions = model.Permissions.ToArray(),
        };
        // There is no empty check here; a row is inserted even if model.Permissions is empty, and
        // the document is still marked protected.
        permissionRepository.Add(permission);
        if (permissionRepository.UnitOfWork != null)
        {
            await permissionRepository.UnitOfWork.CompleteAsync();
        }

        // mark entity with IProtectedEntity interface as protected
        var flagChanged = entity.Entity.MarkAsProtected(user);
        if (flagChanged)
        {
            await this.UpdateProtectedFlagOnDocumentAsync(accessLevel, entity, ct);
        }

        return true;
    }

    /// <summary>
    /// Deletes only the row for model.RoleCode, then sets the flag from whatever rows remain.
    /// </summary>
    public async Task<bool> RemoveDocumentPermissionAsync(ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, DocumentPermissionModelRemove model, CancellationToken ct = default)
    {
        var entity = this.CheckIfDocumentExistsAndGetInstance(applicationCode, accessLevel, documentId);

        var permissionRepository = this.PermissionRepository.GetRepository(accessLevel == DataAccessLevel.Shared);

        // remove old permission if there is any
        var deleted = await permissionRepository.DeleteAsync(item => item.ApplicationCode == applicationCode && item.DocumentId == entity.Id && item.RoleCode == model.RoleCode, ct);
        if (deleted && permissionRepository.UnitOfWork != null)
        {
            await permissionRepository.UnitOfWork.CompleteAsync();
        }

        // This lookup runs after the delete so it reflects the document's remaining rows; if any
        // role still has a row the document stays protected, otherwise it becomes unprotected. For
        // example, removing one of two roles keeps it protected, while removing the last one flips
        // it.
        var hasAnyPermissions = permissionRepository.Get(item => item.ApplicationCode == applicationCode && item.DocumentId == entity.Id).Any();

        // mark entity with IProtectedEntity interface as protected or unprotected
        var flagChanged = hasAnyPermissions
            ? entity.Entity.MarkAsProtected(user)
            : entity.Entity.MarkAsUnprotected(user);
        if (flagChanged)
        {
            await this.UpdateProtectedFlagOnDocumentAsync(accessLevel, entity, ct);
        }

        // False when no row existed for the role and the flag already matched the remaining rows.
        return deleted || flagChanged;
    }

    /// <summary>
    /// Evaluating whether a user holds a permission is left entirely to derived classes.
    /// </summary>
    public abstract Task<bool> CheckDocumentPermissionAsync(ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, Permission permission, CancellationToken ct = default);

    /// <summary>
    /// Called only after the entity's flag actually changed; the access level lets derived classes
    /// write the document to the matching scope.
    /// </summary>
    protected abstract Task UpdateProtectedFlagOnDocumentAsync(DataAccessLevel accessLevel, TPermissionEntityTuple entity, CancellationToken ct);
}
