/*
 * Wraps the content manager's HTTP endpoints for moving, listing, reading and renaming files and
 * folders. Most methods first reject an empty id and check for cancellation, then build a
 * versioned relative path with the id escaped and log the combined URI. They then build the
 * request fluently, adding the application code, access level, filters and cancellation token, and
 * most add the default retry policy before reading the response. Calls needing authentication go
 * through AddAuthenticationAndHeaders first, while the public file reads skip it and may carry a
 * token query argument instead. List calls return an empty array when the response has no items.
 */
using ALTEVO.Connector.Connector;
using ALTEVO.ContentManager.Connector.Options;
using ALTEVO.ContentManager.Contracts;
using ALTEVO.ContentManager.Contracts.Primitives;
using ALTEVO.Core.ApiConnector.Extensions;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.Core.Paging.Contracts;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;
using System.Net.Http;
using System;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.ContentManager.Connector
{
    /// <summary>
    /// Provides a client to consume the content manager
    /// </summary>
    public partial class ContentManagerClient : FileUploadApiClientBase<ContentManagerClientOptions, IConnectorTokenProvider>, IContentManagerClient, IFileUploadClient, IContentManagerClientFileAttributeEndpoint, IContentManagerClientFolderAttributeEndpoint
    {
        #region Files

        /// <summary>
        /// Moves the specified file to a new or the same folder
        /// </summary>
        /// <param name="applicationCode">Application code in optional multi-tenant mode</param>
        /// <param name="accessLevel">Requires an data-access-level</param>
        /// <param name="fileId">Id of File to move</param>
        /// <param name="instance">Move options</param>
        /// <returns>Modified object</returns>
        public virtual async Task<FileModel> MoveAsync(string? applicationCode, DataAccessLevel? accessLevel, ContentAccess? contentAccess, string fileId, FileModelMove instance, CancellationToken ct = default)
        {
            // Both null and "" fail here, and both raise ArgumentNullException rather than
            // ArgumentException.
            if (string.IsNullOrEmpty(fileId))
                throw new ArgumentNullException(nameof(fileId));
            if (instance == null)
                throw new ArgumentNullException(nameof(instance));
            // Checked before logging or any network work, so a token that is already cancelled
            // costs nothing.
            ct.ThrowIfCancellationRequested();

            // Escaping keeps reserved characters in the id from changing the route; for example
            // "a/b" becomes "a%2Fb" and stays one segment.
            var apiMethod = $"{ApiVersionPrefix}/Files/{Uri.EscapeDataString(fileId)}/Move";
            Logger.LogInformation($"Moving file on {CombineUri(apiMethod)}");

            // The body is serialized from instance by the POST call, and then authentication and
            // headers are added asynchronously. The result is nullable, hence the null-forgiving
            // operator on the next statement.
            var request = await AddAuthenticationAndHeaders(Client.PostAsync(apiMethod, instance), ct)
                .ConfigureAwait(false);

            // The request is sent only when As<FileModel>() is awaited, so every option in the
            // chain must be added before that call.
            var result = await request!
                .WithApplicationCode(applicationCode)
                .WithDataAccessLevel(accessLevel, contentAccess)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy()
                .As<FileModel>()
                .ConfigureAwait(false);

            return result;
        }

        /// <summary>
        /// Unlike the other id-based methods, folderId is not checked here before it is escaped
        /// into the route.
        /// </summary>
        public async Task<IList<FileModelSummary>> GetFilesAsync(string? applicationCode, DataAccessLevel? accessLevel, ContentAccess? contentAccess, PagingFilter pagingFilter, string folderId, BaseEntityFilter baseEntityFilter, bool? includeHiddenForPath, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            var apiMethod = $"{ApiVersionPrefix}/Folders/{Uri.EscapeDataString(folderId)}/Files";
            Logger.LogInformation($"Retrieving files from {CombineUri(apiMethod)}");

            var request = await AddAuthenticationAndHeaders(Client.GetAsync(apiMethod), ct)
                .ConfigureAwait(false);

            request = request!
                .WithApplicationCode(applicationCode)
                .WithDataAccessLevel(accessLevel, contentAccess)
                .WithPagingFilter(pagingFilter)
                .WithBaseEntityFilter(baseEntityFilter)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy();

            // The argument is sent only when the caller sets it, so a null value leaves the
            // server's own default in force.
            if (includeHiddenForPath != null) request = request.WithArgument("includeHiddenForPath", includeHiddenForPath.Value);

            // The null-conditional gives null both when the response body is null and when Items
            // is null, and the return line then turns either case into an empty array.
            var result = (await request.As<CollectionResult<FileModelSummary>>()
                .ConfigureAwait(false))?.Items;

            return result ?? Array.Empty<FileModelSummary>();
        }

        #endregion Files

        #region Folders

        /// <summary>
        /// Lists folders from the collection route rather than from a per-id route, and uses
        /// optional query arguments to narrow the list.
        /// </summary>
        public virtual async Task<IList<FolderModelSummary>> GetFoldersAsync(string? applicationCode, DataAccessLevel? accessLevel, ContentAccess? contentAccess, PagingFilter? pagingFilter, BaseEntityFilter? baseEntityFilter, string? parentId, CancellationToken ct = default)

        {
            ct.ThrowIfCancellationRequested();

            var apiMethod = $"{ApiVersionPrefix}/Folders";
            Logger.LogInformation($"Retrieving folders from {CombineUri(apiMethod)}");

            var request = await AddAuthenticationAndHeaders(Client.GetAsync(apiMethod), ct)
                .ConfigureAwait(false);

            request = request!
                .WithApplicationCode(applicationCode)
                .WithDataAccessLevel(accessLevel, contentAccess)
                .WithPagingFilter(pagingFilter)
                .WithBaseEntityFilter(baseEntityFilter)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy();

            // This test is for null only, so an empty parentId is still sent as an argument.
            if (parentId != null) request = request!.WithArgument("parentId", parentId);

            var result = (await request.As<CollectionResult<FolderModelSummary>>()
                .ConfigureAwait(false))?.Items;

            // Callers therefore never see null, though they cannot tell an empty result from a
            // missing collection.
            return result ?? (IList<FolderModelSummary>)Array.Empty<FolderModelSummary>();
        }

        /// <summary>
        /// The return value is nullable because lookup goes through GetSingleResultAsync with
        /// acceptNotFound, which defaults to true.
        /// </summary>
        public virtual async Task<FolderModel?> GetFolderAsync(string? applicationCode, DataAccessLevel? accessLevel, ContentAccess? contentAccess, string folderId, BaseEntityFilter? baseEntityFilter, bool acceptNotFound = true, CancellationToken ct = default)

        {
            if (string.IsNullOrEmpty(folderId))
                throw new ArgumentNullException(nameof(folderId));
            ct.ThrowIfCancellationRequested();

            var apiMethod = $"{ApiVersionPrefix}/Folders/{Uri.EscapeDataString(folderId)}";
            Logger.LogInformation($"Retrieving folder from {CombineUri(apiMethod)}");

            var request = await AddAuthenticationAndHeaders(Client.GetAsync(apiMethod), ct)
                .ConfigureAwait(false);

            request = request!
                .WithApplicationCode(applicationCode)
                .WithDataAccessLevel(accessLevel, contentAccess)
                .WithBaseEntityFilter(baseEntityFilter)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy();

            // The acceptNotFound flag and the token are passed on unchanged, and how a missing
            // folder is reported depends on that helper.
            var find = await GetSingleResultAsync<FolderModel>(request, acceptNotFound, ct).ConfigureAwait(false);

            return find;
        }

        #endregion Folders

        #region PublicFiles

        /// <summary>
        /// Reads file content through the public route, so no authentication headers or data access
        /// level are added.
        /// </summary>
        public async Task<IFileContentResult?> GetPublicFileContentAsync(string? applicationCode, string? token, string fileId, CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(fileId))
                throw new ArgumentNullException(nameof(fileId));
            ct.ThrowIfCancellationRequested();

            var apiMethod = $"{ApiVersionPrefix}/PublicFiles/{Uri.EscapeDataString(fileId)}";
            Logger.LogInformation($"Retrieving public file-content from {CombineUri(apiMethod)}");

            // The request is built synchronously from the client here, with no awaited header
            // step, unlike the authenticated calls above.
            var request = Client.GetAsync(apiMethod).WithApplicationCode(applicationCode).WithCancellationToken(ct).AddDefaultRetryPolicy();
            // A token is added only when it is non-empty, and null and "" both mean an anonymous
            // request.
            if (!string.IsNullOrEmpty(token)) request = request.WithArgument("token", token);
            // AsMessage returns the raw response instead of deserializing it, so the content and
            // the ETag header can be passed on together.
            var result = await request.AsMessage()
                .ConfigureAwait(false);

            return new FileContentResult(result.Content, result.Headers.ETag);
        }

        public async Task<IFileContentResult?> GetPublicFileContentByPathAsync(string? applicationCode, string? token, string path, CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(path))
                throw new ArgumentNullException(nameof(path));
            ct.ThrowIfCancellationRequested();

            // The whole path is escaped as a single segment, so "docs/a.pdf" is sent as
            // "docs%2Fa.pdf" rather than as nested segments.
            var apiMethod = $"{ApiVersionPrefix}/PublicFiles/Path/{Uri.EscapeDataString(path)}";
            Logger.LogInformation($"Retrieving public file-content from {CombineUri(apiMethod)}");

            var request = Client.GetAsync(apiMethod).WithApplicationCode(applicationCode).WithCancellationToken(ct).AddDefaultRetryPolicy();
            if (!string.IsNullOrEmpty(token)) request = request.WithArgument("token", token);
            var result = await request.AsMessage()
                .ConfigureAwait(false);

            return new FileContentResult(result.Content, result.Headers.ETag);
        }

        #endregion PublicFiles

        #region Rename

        /// <summary>
        /// Here accessLevel is not nullable and there is no content access argument, so a level
        /// must always be supplied.
        /// </summary>
        public virtual async Task<FileModel?> RenameAsync(string? applicationCode, DataAccessLevel accessLevel, string fileId, FileModelRename instance, CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(fileId))
                throw new ArgumentNullException(nameof(fileId));
            if (instance == null)
                throw new ArgumentNullException(nameof(instance));
            ct.ThrowIfCancellationRequested();

            // The route is built from the endpoint constants instead of literal segment names, but
            // the id is still escaped as in the other methods.
            var apiMethod = $"{ApiVersionPrefix}/{ContentManagerClientEndpoints.File}/{Uri.EscapeDataString(fileId)}/{ContentManagerClientEndpoints.FileRename}";
            Logger.LogInformation($"Renameing file on {CombineUri(apiMethod)}");

            var request = await AddAuthenticationAndHeaders(Client.PostAsync(apiMethod, instance), ct)
                .ConfigureAwait(false);

            // Only the access level goes to WithDataAccessLevel, and no default retry policy is
            // added, so a failed rename is not retried by this chain.
            var result = await request!
                .WithApplicationCode(applicationCode)
                .WithDataAccessLevel(accessLevel)
                .WithCancellationToken(ct)
                .As<FileModel>()
                .ConfigureAwait(false);

            return result;

        }

        #endregion Rename
    }
}
