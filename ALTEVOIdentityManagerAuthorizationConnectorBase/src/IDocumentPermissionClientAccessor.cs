using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.IdentityManager.Primitives.Authorization;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.IdentityManager.Authorization.ConnectorBase
{
    /// <summary>
    /// JSON over HTTP, resource-oriented based on <see cref="DocumentPermissionModel"/>
    /// </summary>
    public interface IDocumentPermissionClientAccessor
    {
        /// <param name="applicationCode">[Optional] Identifier for a certain tenant's backend within the current application scope</param>
        Task<IList<DocumentPermissionModel>> GetDocumentPermissionsAsync(string applicationCode, DataAccessLevel accessLevel, string documentId, CancellationToken ct = default(CancellationToken));
        /// <param name="documentId">Identifier of the document</param>
        Task<IList<DocumentPermissionModel>> GetDocumentPermissionsAsync(DataAccessLevel accessLevel, string documentId, CancellationToken ct = default(CancellationToken));
        /// <param name="applicationCode">[Optional] Identifier for a certain tenant's backend within the current application scope</param>
        Task<IList<DocumentPermissionModel>> CreateDocumentPermissionsAsync(string applicationCode, DataAccessLevel accessLevel, string documentId, DocumentPermissionModelSet instance, CancellationToken ct = default(CancellationToken));
        /// <summary>
        /// Document-level create, with no tenant application scope.
        /// </summary>
        Task<IList<DocumentPermissionModel>> CreateDocumentPermissionsAsync(DataAccessLevel accessLevel, string documentId, DocumentPermissionModelSet instance, CancellationToken ct = default(CancellationToken));
        /// <param name="applicationCode">[Optional] Identifier for a certain tenant's backend within the current application scope</param>
        Task<IList<DocumentPermissionModel>> UpdateDocumentPermissionsAsync(string applicationCode, DataAccessLevel accessLevel, string documentId, DocumentPermissionModelSet instance, CancellationToken ct = default(CancellationToken));
        /// <summary>
        /// Document-level update, with no tenant application scope.
        /// </summary>
        Task<IList<DocumentPermissionModel>> UpdateDocumentPermissionsAsync(DataAccessLevel accessLevel, string documentId, DocumentPermissionModelSet instance, CancellationToken ct = default(CancellationToken));
        /// <param name="applicationCode">[Optional] Identifier for a certain tenant's backend within the current application scope</param>
        Task<bool> DeleteDocumentPermissionsAsync(string applicationCode, DataAccessLevel accessLevel, string documentId, CancellationToken ct = default(CancellationToken));
        /// <summary>
        /// Returns false when the server answers 404, true on success, and throws on any other
        /// error.
        /// </summary>
        Task<bool> DeleteDocumentPermissionsAsync(DataAccessLevel accessLevel, string documentId, CancellationToken ct = default(CancellationToken));
        /// <param name="applicationCode">[Optional] Identifier for a certain tenant's backend within the current application scope</param>
        Task<bool> CheckDocumentPermissionsAsync(string applicationCode, DataAccessLevel accessLevel, string documentId, Permission permission, CancellationToken ct = default(CancellationToken));
        /// <summary>
        /// Returns true only on a success status and false on 404; other error statuses throw.
        /// </summary>
        Task<bool> CheckDocumentPermissionsAsync(DataAccessLevel accessLevel, string documentId, Permission permission, CancellationToken ct = default(CancellationToken));
    }
}
