/*
 * Manages stored permission rows for one document, keyed by application code, document id and role
 * code, and keeps the document's protected flag consistent with them. Every public operation first
 * resolves the document through CheckIfDocumentExistsAndGetInstance, whose second tuple item, not
 * the caller's documentId, is what rows are filtered and stored by. It then picks a repository
 * from PermissionRepository, passing true only for DataAccessLevel.OtherTenant. Writes delete
 * matching rows, commit, insert replacements, commit again, and finally flip the document's
 * protected flag, persisting it through UpdateProtectedFlagOnDocumentAsync only when the flag
 * actually changed.
 */
using ALTEVO.Core.Domain;
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Multitenancy.Persistence;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.IdentityManager.Authorization.Repositories;
using ALTEVO.IdentityManager.Primitives.Authorization;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Claims;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.IdentityManager.Authorization
{
    /// <summary>
    /// Derived facades supply document lookup, flag persistence and the permission check, while
    /// this base holds the shared permission-row workflow.
    /// </summary>
    public abstract class DocumentPermissionFacadeBase<TEntity> : IDocumentPermissionFacade<TEntity>
        where TEntity : class, IEntity
    {
        /// <summary>
        /// This is an abstract method which needs to be implemented by the facade that determines whether the protected document exists or not.
        /// This is an important security aspect of this facade, as it must not allow access to any document permissions if (and only if) the document
        /// has no specific permissions associated (the document is not protected).
        /// </summary>
        /// <param name="applicationCode">The application or tenant code in multitenant environment. Null or empty string if not defined.</param>
        /// <param name="accessLevel">The data access level to the document.</param>
        /// <param name="documentId">The document identification whose permission set needs to be retrieved.</param>
        /// <returns>An instance of <see cref="IProtectedEntity"/> or null, if the document is not protected or was not found.</returns>
        protected abstract (IProtectedEntity, string) CheckIfDocumentExistsAndGetInstance(
            string applicationCode, DataAccessLevel accessLevel, string documentId);

        /// <summary>
        /// Called only after MarkAsProtected or MarkAsUnprotected reported a change on the
        /// instance, so implementations persist an already-updated flag.
        /// </summary>
        protected abstract Task UpdateProtectedFlagOnDocumentAsync(DataAccessLevel accessLevel, (IProtectedEntity Instance, string Id) entity, CancellationToken ct);

        public abstract Task<bool> CheckDocumentPermissionAsync(
            ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, Permission permission, CancellationToken ct = default);

        /// <summary>
        /// The selector yields either the regular or the other-tenant repository, chosen per call
        /// by the GetRepository argument.
        /// </summary>
        protected IDbScopeSelector<IDocumentPermissionRepository<TEntity>> PermissionRepository { get; }

        protected DocumentPermissionFacadeBase(IDbScopeSelector<IDocumentPermissionRepository<TEntity>> permissionRepository)
        {
            PermissionRepository = permissionRepository;
        }

        /// <summary>
        /// Returns rows only for protected documents, so an unprotected document never exposes
        /// stale permission rows.
        /// </summary>
        public Task<CollectionResult<DocumentPermissionModel>> GetDocumentPermissionsAsync(
            ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, CancellationToken ct = default)
        {
            var entity = CheckIfDocumentExistsAndGetInstance(applicationCode, accessLevel, documentId);
            // A null instance (not found) and a found but unprotected document both take this
            // branch and yield an empty result with TotalCount 0.
            if (!(entity.Item1?.Protected ?? false))
            {
                return Task.FromResult(new CollectionResult<DocumentPermissionModel>() { Items = Array.Empty<DocumentPermissionModel>(), TotalCount = 0 });
            }

            var permissionRepository = PermissionRepository.GetRepository(accessLevel == DataAccessLevel.OtherTenant);
            // AsEnumerable switches to in-memory LINQ, so the private ConvertToModel runs on
            // loaded entities rather than inside the repository query.
            var permissions = permissionRepository.Get(item => item.ApplicationCode == applicationCode && item.DocumentId == entity.Item2).AsEnumerable().Select(ConvertToModel).ToArray();
            // TotalCount equals the array length because every matching row is returned without
            // paging.
            return Task.FromResult(new CollectionResult<DocumentPermissionModel>() { Items = permissions, TotalCount = permissions.LongLength });
        }

        /// <summary>
        /// Reading Permissions falls back to converting the stored flags into an array when no
        /// array was set, so rows loaded with only flags still produce a permission list.
        /// </summary>
        private DocumentPermissionModel ConvertToModel(DocumentPermission instance)
        {
            return new DocumentPermissionModel()
            {
                DocumentId = instance.DocumentId,
                RoleCode = instance.RoleCode,
                Permissions = instance.Permissions,
            };
        }

        /// <summary>
        /// Replaces the document's full permission set: all existing rows for the application and
        /// document are removed before the model's roles are written.
        /// </summary>
        public async Task<bool> CreateDocumentPermissionsAsync(
            ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, DocumentPermissionModelSet model, CancellationToken ct = default)
        {
            var entity = CheckIfDocumentExistsAndGetInstance(applicationCode, accessLevel, documentId);
            var permissionRepository = PermissionRepository.GetRepository(accessLevel == DataAccessLevel.OtherTenant);

            // DeleteAsync reports whether anything was removed; the commit below runs only in that
            // case and only when the repository exposes a unit of work.
            var deleted = await permissionRepository.DeleteAsync(item => item.ApplicationCode == applicationCode && item.DocumentId == entity.Item2, ct);
            if (deleted && permissionRepository.UnitOfWork != null)
            {
                await permissionRepository.UnitOfWork.CompleteAsync();
            }

            // One row is built per role entry in the model; an empty model leaves the document
            // with no rows but still marks it protected below.
            List<DocumentPermission> permissions = new List<DocumentPermission>();
            foreach (var roleCodeWithPermissions in model.RoleCodesWithPermissions)
            {
                // The constructor stamps ModifiedBy and ModifiedOn from the user and throws
                // ArgumentNullException when user is null.
                DocumentPermission permission = new DocumentPermission(Guid.NewGuid(), user)
                {
                    ApplicationCode = applicationCode,
                    DocumentId = entity.Item2,
                    RoleCode = roleCodeWithPermissions.Key,
                    Permissions = roleCodeWithPermissions.Value.ToArray(),
                };

                permissions.Add(permission);
            }

            // Skipping AddMany and the commit when there are no roles avoids an empty insert.
            if (permissions.Any())
            {
                permissionRepository.AddMany(permissions);
                if (permissionRepository.UnitOfWork != null)
                {
                    await permissionRepository.UnitOfWork.CompleteAsync();
                }
            }

            // Marking runs after the rows are committed, so a failure in the row writes leaves the
            // flag unchanged.
            var flagChanged = entity.Item1.MarkAsProtected(user);
            if (flagChanged)
            {
                await UpdateProtectedFlagOnDocumentAsync(accessLevel, entity, ct);
            }

            // Reaching here always yields true; failures surface as exceptions rather than a false
            // result.
            return true;
        }

        /// <summary>
        /// Follows the same delete, insert and mark-as-protected steps as
        /// CreateDocumentPermissionsAsync, so both calls end with exactly the model's roles stored.
        /// </summary>
        public async Task<bool> SetDocumentPermissionsAsync(
            ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, DocumentPermissionModelSet model, CancellationToken ct = default)
        {
            var entity = CheckIfDocumentExistsAndGetInstance(applicationCode, accessLevel, documentId);
            var permissionRepository = PermissionRepository.GetRepository(accessLevel == DataAccessLevel.OtherTenant);

            var deleted = await permissionRepository.DeleteAsync(item => item.ApplicationCode == applicationCode && item.DocumentId == entity.Item2, ct);
            if (deleted && permissionRepository.UnitOfWork != null)
            {
                await permissionRepository.UnitOfWork.CompleteAsync();
            }

            List<DocumentPermission> permissions = new List<DocumentPermission>();
            foreach (var roleCodeWithPermissions in model.RoleCodesWithPermissions)
            {
                DocumentPermission permission = new DocumentPermission(Guid.NewGuid(), user)
                {
                    ApplicationCode = applicationCode,
                    DocumentId = entity.Item2,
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

            var flagChanged = entity.Item1.MarkAsProtected(user);
            if (flagChanged)
            {
                await UpdateProtectedFlagOnDocumentAsync(accessLevel, entity, ct);
            }

            return true;
        }

        /// <summary>
        /// Removes every row for the document and marks it unprotected, which makes
        /// GetDocumentPermissionsAsync return an empty result afterwards.
        /// </summary>
        public async Task<bool> DeleteDocumentPermissionsAsync(
            ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, CancellationToken ct = default)
        {
            var entity = CheckIfDocumentExistsAndGetInstance(applicationCode, accessLevel, documentId);
            var permissionRepository = PermissionRepository.GetRepository(accessLevel == DataAccessLevel.OtherTenant);

           var deleted = await permissionRepository.DeleteAsync(item => item.ApplicationCode == applicationCode && item.DocumentId == entity.Item2, ct);
            if (deleted && permissionRepository.UnitOfWork != null)
            {
                await permissionRepository.UnitOfWork.CompleteAsync();
            }

            var flagChanged = entity.Item1.MarkAsUnprotected(user);
            if (flagChanged)
            {
                await UpdateProtectedFlagOnDocumentAsync(accessLevel, entity, ct);
            }
            // False only when there were no rows to delete and the document was already
            // unprotected.
            return deleted || flagChanged;
        }

        /// <summary>
        /// Delete-then-insert makes this an upsert for one role, leaving other roles' rows
        /// untouched.
        /// </summary>
        public async Task<bool> AddDocumentPermissionAsync(
           ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, DocumentPermissionModelAdd model, CancellationToken ct = default)
        {
            var entity = CheckIfDocumentExistsAndGetInstance(applicationCode, accessLevel, documentId);
            var permissionRepository = PermissionRepository.GetRepository(accessLevel == DataAccessLevel.OtherTenant);

            // Stored role codes and model.RoleCode are both lowercased for the match, so an
            // existing row is replaced regardless of casing.
            var deleted = await permissionRepository.DeleteAsync(item => item.ApplicationCode == applicationCode && item.DocumentId == entity.Item2 && item.RoleCode.ToLowerInvariant() == model.RoleCode.ToLowerInvariant(), ct);
            if (deleted && permissionRepository.UnitOfWork != null)
            {
                await permissionRepository.UnitOfWork.CompleteAsync();
            }

            DocumentPermission permission = new DocumentPermission(Guid.NewGuid(), user)
            {
                ApplicationCode = applicationCode,
                DocumentId = entity.Item2,
                RoleCode = model.RoleCode,
                Permissions = model.Permissions.ToArray(),
            };
            // Uses Add rather than AddMany because exactly one row is written.
            permissionRepository.Add(permission);
            if (permissionRepository.UnitOfWork != null)
            {
                await permissionRepository.UnitOfWork.CompleteAsync();
            }

            // Adding any role, even with an empty permission list, marks the document protected.
            var flagChanged = entity.Item1.MarkAsProtected(user);
            if (flagChanged)
            {
                await UpdateProtectedFlagOnDocumentAsync(accessLevel, entity, ct);
            }

            return true;
        }

        /// <summary>
        /// Removes one role's row, matched case-insensitively as in AddDocumentPermissionAsync, and
        /// recomputes the protected flag from what remains.
        /// </summary>
        public async Task<bool> RemoveDocumentPermissionAsync(
            ClaimsPrincipal user, string applicationCode, DataAccessLevel accessLevel, string documentId, DocumentPermissionModelRemove model, CancellationToken ct = default)
        {
            var entity = CheckIfDocumentExistsAndGetInstance(applicationCode, accessLevel, documentId);
            var permissionRepository = PermissionRepository.GetRepository(accessLevel == DataAccessLevel.OtherTenant);

            var deleted = await permissionRepository.DeleteAsync(item => item.ApplicationCode == applicationCode && item.DocumentId == entity.Item2 && item.RoleCode.ToLowerInvariant() == model.RoleCode.ToLowerInvariant(), ct);
            if (deleted && permissionRepository.UnitOfWork != null)
            {
                await permissionRepository.UnitOfWork.CompleteAsync();
            }

            // Runs after the delete has been committed, so only rows of other roles are counted;
            // for example, with roles A and B stored, removing A leaves B and the document stays
            // protected, while removing the only role makes it unprotected.
            var hasAnyPermissions = permissionRepository.Get(item => item.ApplicationCode == applicationCode && item.DocumentId == entity.Item2).Any();
            var flagChanged = hasAnyPermissions ? entity.Item1.MarkAsProtected(user) : entity.Item1.MarkAsUnprotected(user);
            if (flagChanged)
            {
                await UpdateProtectedFlagOnDocumentAsync(accessLevel, entity, ct);
            }

            // False when no row matched the role and the flag already agreed with the remaining
            // rows.
            return deleted || flagChanged;
        }
    }
}
