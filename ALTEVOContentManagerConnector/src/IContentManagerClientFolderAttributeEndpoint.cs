/*
 * Declares the folder-attribute operations that IContentManagerClient exposes through its
 * FolderAttributes property, with folder types and a folderId where the file-attribute endpoint
 * uses file types and a fileId. An attribute can be read by its own id or by a folder id together
 * with a code, and a folder's attributes can be listed a page at a time. The set is completed by
 * creating, updating and removing single attributes and by searching folders by attribute. Each
 * operation has an overload that starts with applicationCode and one without it, sharing the
 * remaining parameter order and a trailing CancellationToken that defaults to default.
 */
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.ContentManager.Contracts;
using ALTEVO.ContentManager.Contracts.Primitives.Filters;

namespace ALTEVO.ContentManager.Connector
{
    /// <summary>
    /// Members are declared in a different order from the file-attribute endpoint, starting with
    /// creation. Each of the eighteen signatures there still has a counterpart here, with Folder
    /// types in place of File types.
    /// </summary>
    public interface IContentManagerClientFolderAttributeEndpoint
    {
        Task<FolderAttributeModel> CreateFolderAttributeAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            FolderAttributeModelCreate model,
            CancellationToken ct = default
        );

        Task<FolderAttributeModel> CreateFolderAttributeAsync(
            DataAccessLevel accessLevel,
            FolderAttributeModelCreate model,
            CancellationToken ct = default
        );

        /// <summary>
        /// The by-code lookups pass the owning folderId along with the code. As with the file
        /// endpoint, acceptNotFound is a required bool rather than a defaulted one, so leaving it
        /// out picks the other overload.
        /// </summary>
        Task<FolderAttributeModel> GetFolderAttributeByCodeAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string folderId,
            string code,
            CancellationToken ct = default
        );

        Task<FolderAttributeModel> GetFolderAttributeByCodeAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string folderId,
            string code,
            bool acceptNotFound,
            CancellationToken ct = default
        );

        Task<FolderAttributeModel> GetFolderAttributeByCodeAsync(
            DataAccessLevel accessLevel,
            string folderId,
            string code,
            CancellationToken ct = default
        );

        Task<FolderAttributeModel> GetFolderAttributeByCodeAsync(
            DataAccessLevel accessLevel,
            string folderId,
            string code,
            bool acceptNotFound,
            CancellationToken ct = default
        );

        /// <summary>
        /// The by-id lookups take only the attribute's own id and no folder id, so they can reach
        /// an attribute without knowing which folder it belongs to.
        /// </summary>
        Task<FolderAttributeModel> GetFolderAttributeByIdAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string id,
            CancellationToken ct = default
        );

        Task<FolderAttributeModel> GetFolderAttributeByIdAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string id,
            bool acceptNotFound,
            CancellationToken ct = default
        );

        Task<FolderAttributeModel> GetFolderAttributeByIdAsync(
            DataAccessLevel accessLevel,
            string id,
            CancellationToken ct = default
        );

        Task<FolderAttributeModel> GetFolderAttributeByIdAsync(
            DataAccessLevel accessLevel,
            string id,
            bool acceptNotFound,
            CancellationToken ct = default
        );

        /// <summary>
        /// Listing returns a CollectionResult wrapper and takes only a PagingFilter, with no
        /// BaseEntityFilter, unlike IContentManagerClient.GetFoldersAsync, which returns an IList.
        /// </summary>
        Task<CollectionResult<FolderAttributeModel>> GetFolderAttributesAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string folderId,
            PagingFilter pagingFilter,
            CancellationToken ct = default
        );

        Task<CollectionResult<FolderAttributeModel>> GetFolderAttributesAsync(
            DataAccessLevel accessLevel,
            string folderId,
            PagingFilter pagingFilter,
            CancellationToken ct = default
        );

        /// <summary>
        /// Removal addresses the attribute by its own id and reports the outcome as a bool, the
        /// same as DeleteFolderAsync on IContentManagerClient.
        /// </summary>
        Task<bool> RemoveFolderAttributeAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string id,
            CancellationToken ct = default
        );

        Task<bool> RemoveFolderAttributeAsync(
            DataAccessLevel accessLevel,
            string id,
            CancellationToken ct = default
        );

        /// <summary>
        /// Update needs both the attribute id and a FolderAttributeModelUpdate, whereas creation
        /// takes only its model and no id.
        /// </summary>
        Task<FolderAttributeModel> UpdateFolderAttributeAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string id,
            FolderAttributeModelUpdate model,
            CancellationToken ct = default
        );

        Task<FolderAttributeModel> UpdateFolderAttributeAsync(
            DataAccessLevel accessLevel,
            string id,
            FolderAttributeModelUpdate model,
            CancellationToken ct = default
        );

        /// <summary>
        /// This shares its name with IContentManagerClient.SearchFoldersAsync but differs in every
        /// type. It takes a FolderAttributeSearchFilter and an includeValue flag and returns
        /// FolderAttributeModelSearchResult items in a CollectionResult instead of
        /// FolderModelSummary items in an IList.
        /// </summary>
        Task<CollectionResult<FolderAttributeModelSearchResult>> SearchFoldersAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            FolderAttributeSearchFilter searchFilter,
            bool includeValue,
            PagingFilter pagingFilter,
            CancellationToken ct = default
        );

        Task<CollectionResult<FolderAttributeModelSearchResult>> SearchFoldersAsync(
            DataAccessLevel accessLevel,
            FolderAttributeSearchFilter searchFilter,
            bool includeValue,
            PagingFilter pagingFilter,
            CancellationToken ct = default
        );
    }
}
