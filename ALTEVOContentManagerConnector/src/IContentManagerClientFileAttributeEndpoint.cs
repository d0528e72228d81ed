/*
 * Declares the file-attribute operations that IContentManagerClient exposes through its
 * FileAttributes property. An attribute can be read either by its own id or by a file id together
 * with a code; a file's attributes can be listed a page at a time; single attributes can be
 * created, updated and removed; and files can be searched by attribute. Every operation comes as a
 * pair of overloads, one that starts with an applicationCode string and one without it. Both share
 * the remaining parameter order and end with a CancellationToken that defaults to default.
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
    /// On IContentManagerClient, acceptNotFound is an optional parameter that defaults to false. In
    /// the lookups here it is a required bool, so leaving it out selects a separate overload rather
    /// than filling in a default, and each lookup has four signatures an implementer must provide.
    /// </summary>
    public interface IContentManagerClientFileAttributeEndpoint
    {
        Task<FileAttributeModel> GetFileAttributeByIdAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string id,
            CancellationToken ct = default
        );

        Task<FileAttributeModel> GetFileAttributeByIdAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string id,
            bool acceptNotFound,
            CancellationToken ct = default
        );

        Task<FileAttributeModel> GetFileAttributeByIdAsync(
            DataAccessLevel accessLevel,
            string id,
            CancellationToken ct = default
        );

        Task<FileAttributeModel> GetFileAttributeByIdAsync(
            DataAccessLevel accessLevel,
            string id,
            bool acceptNotFound,
            CancellationToken ct = default
        );

        /// <summary>
        /// The by-code lookups pass the owning fileId along with the code, whereas the by-id
        /// lookups above need only the attribute's own id.
        /// </summary>
        Task<FileAttributeModel> GetFileAttributeByCodeAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string fileId,
            string code,
            CancellationToken ct = default
        );

        Task<FileAttributeModel> GetFileAttributeByCodeAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string fileId,
            string code,
            bool acceptNotFound,
            CancellationToken ct = default
        );

        Task<FileAttributeModel> GetFileAttributeByCodeAsync(
            DataAccessLevel accessLevel,
            string fileId,
            string code,
            CancellationToken ct = default
        );

        Task<FileAttributeModel> GetFileAttributeByCodeAsync(
            DataAccessLevel accessLevel,
            string fileId,
            string code,
            bool acceptNotFound,
            CancellationToken ct = default
        );

        /// <summary>
        /// The list comes back wrapped in a CollectionResult, unlike the plain IList returned by
        /// IContentManagerClient's file and folder listings, and it takes a PagingFilter but no
        /// BaseEntityFilter.
        /// </summary>
        Task<CollectionResult<FileAttributeModel>> GetFileAttributesAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string fileId,
            PagingFilter pagingFilter,
            CancellationToken ct = default
        );

        Task<CollectionResult<FileAttributeModel>> GetFileAttributesAsync(
            DataAccessLevel accessLevel,
            string fileId,
            PagingFilter pagingFilter,
            CancellationToken ct = default
        );

        /// <summary>
        /// Creation takes only the create model, with no separate attribute id, whereas update and
        /// removal address an existing attribute by its id.
        /// </summary>
        Task<FileAttributeModel> CreateFileAttributeAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            FileAttributeModelCreate model,
            CancellationToken ct = default
        );

        Task<FileAttributeModel> CreateFileAttributeAsync(
            DataAccessLevel accessLevel,
            FileAttributeModelCreate model,
            CancellationToken ct = default
        );

        Task<FileAttributeModel> UpdateFileAttributeAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string id,
            FileAttributeModelUpdate model,
            CancellationToken ct = default
        );

        Task<FileAttributeModel> UpdateFileAttributeAsync(
            DataAccessLevel accessLevel,
            string id,
            FileAttributeModelUpdate model,
            CancellationToken ct = default
        );

        /// <summary>
        /// Removal reports its outcome as a bool, the same as DeleteFileAsync and DeleteFolderAsync
        /// on IContentManagerClient, whereas DeleteAccessTokenAsync there returns a bare Task.
        /// </summary>
        Task<bool> RemoveFileAttributeAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string id,
            CancellationToken ct = default
        );

        Task<bool> RemoveFileAttributeAsync(
            DataAccessLevel accessLevel,
            string id,
            CancellationToken ct = default
        );

        /// <summary>
        /// This shares its name with IContentManagerClient.SearchFilesAsync but is a different
        /// operation. It takes a FileAttributeSearchFilter and an includeValue flag, and returns
        /// FileAttributeModelSearchResult items in a CollectionResult instead of FileModelSummary
        /// items in an IList.
        /// </summary>
        Task<CollectionResult<FileAttributeModelSearchResult>> SearchFilesAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            FileAttributeSearchFilter searchFilter,
            bool includeValue,
            PagingFilter pagingFilter,
            CancellationToken ct = default
        );

        Task<CollectionResult<FileAttributeModelSearchResult>> SearchFilesAsync(
            DataAccessLevel accessLevel,
            FileAttributeSearchFilter searchFilter,
            bool includeValue,
            PagingFilter pagingFilter,
            CancellationToken ct = default
        );
    }
}
