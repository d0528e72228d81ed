using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Connector.Connector;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.ContentManager.Contracts;
using ALTEVO.ContentManager.Contracts.Primitives;
using ALTEVO.ContentManager.Contracts.Primitives.Filters;
using ALTEVO.IdentityManager.Authorization.ConnectorBase;

namespace ALTEVO.ContentManager.Connector
{
    /// <summary>
    /// Client interface for the ALTEVO Content Management API.
    /// Provides methods for managing folders and files.
    /// </summary>
    public interface IContentManagerClient : IFileUploadClient
    {
        #region Files

        /// <summary>
        /// Downloads file content by id. Every operation on this client has a form taking an
        /// application code and a shorter form without it, and the two are meant to act alike apart
        /// from that code.
        /// </summary>
        Task<IFileContentResult> FileDownloadAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string fileId,
            CancellationToken ct = default
        );

        Task<IFileContentResult> FileDownloadAsync(
            DataAccessLevel accessLevel,
            string fileId,
            CancellationToken ct = default
        );

        /// <summary>
        /// Downloads by storage path instead of id; the path takes the place of the file id in
        /// identifying the file.
        /// </summary>
        Task<IFileContentResult> FileDownloadByPathAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string path,
            CancellationToken ct = default
        );

        Task<IFileContentResult> FileDownloadByPathAsync(
            DataAccessLevel accessLevel,
            string path,
            CancellationToken ct = default
        );

        /// <summary>
        /// Entry point for permission operations on folders; a separate accessor exists for files.
        /// </summary>
        IDocumentPermissionClientAccessor FolderPermissions { get; }

        /// <summary>
        /// Search <see cref="FolderModelSummary"/> of folders by criteria.
        /// </summary>
        Task<IList<FolderModelSummary>> SearchFoldersAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            FolderSearchFilter searchFilter,
            PagingFilter pagingFilter,
            BaseEntityFilter baseEntityFilter,
            CancellationToken ct = default
        );

        /// <summary>
        /// Search <see cref="FolderModelSummary"/> of folders by criteria.
        /// </summary>
        Task<IList<FolderModelSummary>> SearchFoldersAsync(
            DataAccessLevel accessLevel,
            FolderSearchFilter searchFilter,
            PagingFilter pagingFilter,
            BaseEntityFilter baseEntityFilter,
            CancellationToken ct = default
        );

        /// <summary>
        /// Search <see cref="FolderModelSummary"/> of folders by criteria.
        /// </summary>
        Task<IList<FolderModelSummary>> SearchFoldersAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            FolderSearchFilter searchFilter,
            PagingFilter pagingFilter,
            CancellationToken ct = default
        );

        /// <summary>
        /// Search <see cref="FolderModelSummary"/> of folders by criteria.
        /// </summary>
        Task<IList<FolderModelSummary>> SearchFoldersAsync(
            DataAccessLevel accessLevel,
            FolderSearchFilter searchFilter,
            PagingFilter pagingFilter,
            CancellationToken ct = default
        );

        /// <summary>
        /// Get <see cref="IList{T}"/> of <see cref="FolderModelSummary"/> by paging filter (optionally filtered by parent folderId).
        /// </summary>
        Task<IList<FolderModelSummary>> GetFoldersAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            PagingFilter pagingFilter,
            BaseEntityFilter baseEntityFilter,
            string parentFolderId = null,
            CancellationToken ct = default
        );

        /// <summary>
        /// Get <see cref="IList{T}"/> of <see cref="FolderModelSummary"/> by paging filter (optionally filtered by parent folderId).
        /// </summary>
        Task<IList<FolderModelSummary>> GetFoldersAsync(
            DataAccessLevel accessLevel,
            PagingFilter pagingFilter,
            BaseEntityFilter baseEntityFilter,
            string parentFolderId = null,
            CancellationToken ct = default
        );

        /// <summary>
        /// Get <see cref="IList{T}"/> of <see cref="FolderModelSummary"/> by paging filter (optionally filtered by parent folderId).
        /// </summary>
        Task<IList<FolderModelSummary>> GetFoldersAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            PagingFilter pagingFilter,
            string parentFolderId = null,
            CancellationToken ct = default
        );

        /// <summary>
        /// Get <see cref="IList{T}"/> of <see cref="FolderModelSummary"/> by paging filter (optionally filtered by parent folderId).
        /// </summary>
        Task<IList<FolderModelSummary>> GetFoldersAsync(
            DataAccessLevel accessLevel,
            PagingFilter pagingFilter,
            string parentFolderId = null,
            CancellationToken ct = default
        );

        /// <summary>
        /// Get <see cref="FolderModel"/> by its ID.
        /// </summary>
        Task<FolderModel> GetFolderAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string folderId,
            BaseEntityFilter baseEntityFilter,
            bool acceptNotFound = false,
            CancellationToken ct = default
        );

        /// <summary>
        /// Get <see cref="FolderModel"/> by its ID.
        /// </summary>
        Task<FolderModel> GetFolderAsync(
            DataAccessLevel accessLevel,
            string folderId,
            BaseEntityFilter baseEntityFilter,
            bool acceptNotFound = false,
            CancellationToken ct = default
        );

        /// <summary>
        /// Get <see cref="FolderModel"/> by its ID.
        /// </summary>
        Task<FolderModel> GetFolderAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string folderId,
            bool acceptNotFound = false,
            CancellationToken ct = default
        );

        /// <summary>
        /// Get <see cref="FolderModel"/> by its ID.
        /// </summary>
        Task<FolderModel> GetFolderAsync(
            DataAccessLevel accessLevel,
            string folderId,
            bool acceptNotFound = false,
            CancellationToken ct = default
        );

        /// <summary>
        /// Create new <see cref="FolderModel"/>.
        /// </summary>
        Task<FolderModel> CreateFolderAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            FolderModelCreate instance,
            CancellationToken ct = default
        );

        /// <summary>
        /// Create new <see cref="FolderModel"/>.
        /// </summary>
        Task<FolderModel> CreateFolderAsync(
            DataAccessLevel accessLevel,
            FolderModelCreate instance,
            CancellationToken ct = default
        );

        /// <summary>
        /// Delete a folder by its ID.
        /// </summary>
        Task<bool> DeleteFolderAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string folderId,
            bool includeSubFoldersAndFiles = false,
            CancellationToken ct = default
        );

        /// <summary>
        /// Delete a folder by its ID.
        /// </summary>
        Task<bool> DeleteFolderAsync(
            DataAccessLevel accessLevel,
            string folderId,
            bool includeSubFoldersAndFiles = false,
            CancellationToken ct = default
        );
        #endregion

        #region Files

        /// <summary>
        /// Entry point for permission operations on files, kept apart from the folder permissions
        /// accessor.
        /// </summary>
        IDocumentPermissionClientAccessor FilePermissions { get; }

        /// <summary>
        /// Search <see cref="FileModelSummary"/> of files by criteria.
        /// </summary>
        Task<IList<FileModelSummary>> SearchFilesAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            FileSearchFilter searchFilter,
            PagingFilter pagingFilter,
            BaseEntityFilter baseEntityFilter,
            CancellationToken ct = default
        );

        /// <summary>
        /// Search <see cref="FileModelSummary"/> of files by criteria.
        /// </summary>
        Task<IList<FileModelSummary>> SearchFilesAsync(
            DataAccessLevel accessLevel,
            FileSearchFilter searchFilter,
            PagingFilter pagingFilter,
            BaseEntityFilter baseEntityFilter,
            CancellationToken ct = default
        );

        /// <summary>
        /// Get <see cref="IList{T}"/> of <see cref="FileModelSummary"/> in a folder by paging filter.
        /// </summary>
        Task<IList<FileModelSummary>> GetFilesAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            PagingFilter pagingFilter,
            string folderId,
            BaseEntityFilter baseEntityFilter,
            bool? includeHiddenForPath,
            CancellationToken ct = default
        );

        /// <summary>
        /// Get <see cref="IList{T}"/> of <see cref="FileModelSummary"/> in a folder by paging filter.
        /// </summary>
        Task<IList<FileModelSummary>> GetFilesAsync(
            DataAccessLevel accessLevel,
            PagingFilter pagingFilter,
            string folderId,
            BaseEntityFilter baseEntityFilter,
            bool? includeHiddenForPath,
            CancellationToken ct = default
        );

        /// <summary>
        /// Get <see cref="IList{T}"/> of <see cref="FileModelSummary"/> in a folder by paging filter.
        /// </summary>
        Task<IList<FileModelSummary>> GetFilesAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            PagingFilter pagingFilter,
            string folderId,
            BaseEntityFilter baseEntityFilter,
            CancellationToken ct = default
        );

        /// <summary>
        /// Get <see cref="IList{T}"/> of <see cref="FileModelSummary"/> in a folder by paging filter.
        /// </summary>
        Task<IList<FileModelSummary>> GetFilesAsync(
            DataAccessLevel accessLevel,
            PagingFilter pagingFilter,
            string folderId,
            BaseEntityFilter baseEntityFilter,
            CancellationToken ct = default
        );

        /// <summary>
        /// Get <see cref="IList{T}"/> of <see cref="FileModelSummary"/> in a folder by paging filter.
        /// </summary>
        Task<IList<FileModelSummary>> GetFilesAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            PagingFilter pagingFilter,
            string folderId,
            CancellationToken ct = default
        );

        /// <summary>
        /// Get <see cref="IList{T}"/> of <see cref="FileModelSummary"/> in a folder by paging filter.
        /// </summary>
        Task<IList<FileModelSummary>> GetFilesAsync(
            DataAccessLevel accessLevel,
            PagingFilter pagingFilter,
            string folderId,
            CancellationToken ct = default
        );

        /// <summary>
        /// Get <see cref="FileModel"/> by its ID.
        /// </summary>
        Task<FileModel> GetFileAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string fileId,
            BaseEntityFilter baseEntityFilter,
            bool acceptNotFound = false,
            CancellationToken ct = default
        );

        /// <summary>
        /// Get <see cref="FileModel"/> by its ID.
        /// </summary>
        Task<FileModel> GetFileAsync(
            DataAccessLevel accessLevel,
            string fileId,
            BaseEntityFilter baseEntityFilter,
            bool acceptNotFound = false,
            CancellationToken ct = default
        );

        /// <summary>
        /// Get <see cref="FileModel"/> by its ID.
        /// </summary>
        Task<FileModel> GetFileAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string fileId,
            bool acceptNotFound = false,
            CancellationToken ct = default
        );

        /// <summary>
        /// Get <see cref="FileModel"/> by its ID.
        /// </summary>
        Task<FileModel> GetFileAsync(
            DataAccessLevel accessLevel,
            string fileId,
            bool acceptNotFound = false,
            CancellationToken ct = default
        );

        /// <summary>
        /// Get <see cref="FileModel"/> by its path.
        /// </summary>
        Task<FileModel> GetFileByPathAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string path,
            bool acceptNotFound = false,
            CancellationToken ct = default
        );

        /// <summary>
        /// Get <see cref="FileModel"/> by its path.
        /// </summary>
        Task<FileModel> GetFileByPathAsync(
            DataAccessLevel accessLevel,
            string path,
            bool acceptNotFound = false,
            CancellationToken ct = default
        );

        /// <summary>
        /// Create new <see cref="FileModel"/> from an upload.
        /// </summary>
        Task<FileModel> CreateFileAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            FileModelCreate instance,
            string uploadId,
            CancellationToken ct = default
        );

        /// <summary>
        /// Create new <see cref="FileModel"/> from an upload.
        /// </summary>
        Task<FileModel> CreateFileAsync(
            DataAccessLevel accessLevel,
            FileModelCreate instance,
            string uploadId,
            CancellationToken ct = default
        );

        /// <summary>
        /// Delete a file by its ID.
        /// </summary>
        Task<bool> DeleteFileAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string fileId,
            CancellationToken ct = default
        );

        /// <summary>
        /// Delete a file by its ID.
        /// </summary>
        Task<bool> DeleteFileAsync(
            DataAccessLevel accessLevel,
            string fileId,
            CancellationToken ct = default
        );

        /// <summary>
        /// Rename a file by its ID.
        /// </summary>
        Task<FileModel> RenameFileAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string fileId,
            FileModelRename instance,
            CancellationToken ct = default
        );

        /// <summary>
        /// Rename a file by its ID.
        /// </summary>
        Task<FileModel> RenameFileAsync(
            DataAccessLevel accessLevel,
            string fileId,
            FileModelRename instance,
            CancellationToken ct = default
        );

        /// <summary>
        /// Copy a file by its ID.
        /// </summary>
        Task<FileModel> CopyFileAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string fileId,
            FileModelCopy instance,
            CancellationToken ct = default
        );

        /// <summary>
        /// Copy a file by its ID.
        /// </summary>
        Task<FileModel> CopyFileAsync(
            DataAccessLevel accessLevel,
            string fileId,
            FileModelCopy instance,
            CancellationToken ct = default
        );

        /// <summary>
        /// Move a file by its ID.
        /// </summary>
        Task<FileModel> MoveFileAsync(
            string applicationCode,
            DataAccessLevel accessLevel,
            string fileId,
            FileModelMove instance,
            CancellationToken ct = default
        );

        /// <summary>
        /// Move a file by its ID.
        /// </summary>
        Task<FileModel> MoveFileAsync(
            DataAccessLevel accessLevel,
            string fileId,
            FileModelMove instance,
            CancellationToken ct = default
        );

        #endregion

        #region Access tokens

        /// <summary>
        /// Creates an access token. These calls take no DataAccessLevel, unlike the folder and file
        /// operations.
        /// </summary>
        Task<AccessTokenModel> CreateAccessTokenAsync(
            string applicationCode,
            AccessTokenModelCreate instance,
            CancellationToken ct = default
        );

        Task<AccessTokenModel> CreateAccessTokenAsync(
            AccessTokenModelCreate instance,
            CancellationToken ct = default
        );

        /// <summary>
        /// Creates a permanent token from its own model type, AccessTokenPermanentModelCreate,
        /// rather than the model used for ordinary tokens.
        /// </summary>
        Task<AccessTokenModel> CreateAccessTokenPermanentAsync(
            string applicationCode,
            AccessTokenPermanentModelCreate instance,
            CancellationToken ct = default
        );

        Task<AccessTokenModel> CreateAccessTokenPermanentAsync(
            AccessTokenPermanentModelCreate instance,
            CancellationToken ct = default
        );

        /// <summary>
        /// Revokes a token by its value. Nothing is returned, so a caller cannot tell from the
        /// result whether the token existed.
        /// </summary>
        Task DeleteAccessTokenAsync(
            string applicationCode,
            string token,
            CancellationToken ct = default
        );

        Task DeleteAccessTokenAsync(
            string token,
            CancellationToken ct = default
        );

        #endregion

        #region Public

        /// <summary>
        /// Download file by file ID using public token.
        /// </summary>
        Task<IFileContentResult> PublicFileDownloadAsync(
            string applicationCode,
            string token,
            string fileId,
            CancellationToken ct = default
        );

        /// <summary>
        /// Public download needs only a token and a file id, with no DataAccessLevel; the token is
        /// what grants access.
        /// </summary>
        Task<IFileContentResult> PublicFileDownloadAsync(
            string token,
            string fileId,
            CancellationToken ct = default
        );

        /// <summary>
        /// Public download by path; the token is passed together with the path rather than a file
        /// id.
        /// </summary>
        Task<IFileContentResult> PublicFileDownloadByPathAsync(
            string applicationCode,
            string token,
            string path,
            CancellationToken ct = default
        );

        Task<IFileContentResult> PublicFileDownloadByPathAsync(
            string token,
            string path,
            CancellationToken ct = default
        );

        #endregion

        /// <summary>
        /// Only a single form exists here, with no application code variant, unlike the other
        /// operations on this client.
        /// </summary>
        Task<IFileContentResult> SharedFileDownloadAsync(
            DataAccessLevel accessLevel,
            string fileId,
            CancellationToken ct = default
        );

        /// <summary>
        /// File attribute operations are grouped behind their own endpoint instead of being
        /// declared on this interface.
        /// </summary>
        IContentManagerClientFileAttributeEndpoint FileAttributes { get; }

        /// <summary>
        /// Folder attribute operations are grouped behind their own endpoint, in the same way as
        /// file attributes.
        /// </summary>
        IContentManagerClientFolderAttributeEndpoint FolderAttributes { get; }
    }
}
