/*
 * Implements the file-attribute and folder-attribute endpoints of the content manager client as
 * explicit interface members, turning each call into an HTTP request built with the Pathoschild
 * fluent client. Every full overload follows the same order: validate arguments, check
 * cancellation, build an escaped resource path under ApiVersionPrefix, log the combined URI, and
 * await AddAuthenticationAndHeaders on the request. It then chains the application code, the
 * accessLevel query argument, the cancellation token and the default retry policy before reading
 * the response. Shorter overloads reach the full overload through a cast of this to the interface,
 * passing null for applicationCode and, where they omit it, false for acceptNotFound. Single-item
 * reads go through GetSingleResultAsync, lists, creates and updates deserialize with As, and
 * deletes turn the raw response status into a bool.
 */
using ALTEVO.ContentManager.Connector.Options;
using ALTEVO.ContentManager.Contracts;
using ALTEVO.ContentManager.Contracts.Primitives.Filters;
using ALTEVO.Connector.Connector;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.Extensions;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;
using System;
using System.Net;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.ContentManager.Connector
{
    /// <summary>The API client that provides methods for API integration.</summary>
    public partial class ContentManagerClient : FileUploadApiClientBase<ContentManagerClientOptions, IConnectorTokenProvider>,
        IContentManagerClient, IContentManagerClientFileAttributeEndpoint, IContentManagerClientFolderAttributeEndpoint
    {
        #region IContentManagerClientFileAttributeEndpoint
        /// <summary>
        /// Empty ids raise ArgumentNullException just as null ids do. The check runs before the
        /// token is tested, so a bad id is reported even if the call was already cancelled.
        /// acceptNotFound is handed unchanged to GetSingleResultAsync, which decides what a missing
        /// attribute yields.
        /// </summary>
        async Task<FileAttributeModel?> IContentManagerClientFileAttributeEndpoint.GetFileAttributeByIdAsync(string applicationCode, DataAccessLevel accessLevel, string id, bool acceptNotFound, CancellationToken ct)
        {
            if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id)); ct.ThrowIfCancellationRequested();
            // EscapeDataString keeps the id as a single path segment: an id of "a/b" becomes
            // "a%2Fb", giving FileAttributes/a%2Fb rather than two segments.
            var resource = $"{ApiVersionPrefix}/FileAttributes/{Uri.EscapeDataString(id)}";
            Logger.LogInformation($"Get file attribute by id from {CombineUri(resource)}");
            // Authentication and headers are added first and awaited, since that step takes the
            // token. The application code, query arguments and retry policy are then chained onto
            // the request it returns, and nothing is sent until the result is awaited.
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct)).WithApplicationCode(applicationCode).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct).AddDefaultRetryPolicy();
            var result = await GetSingleResultAsync<FileAttributeModel?>(request, acceptNotFound, ct);
            return result;
        }

        /// <summary>
        /// Forwards with a null applicationCode. The cast is needed because the target is an
        /// explicit interface member and cannot be called on this directly.
        /// </summary>
        Task<CollectionResult<FileAttributeModel>> IContentManagerClientFileAttributeEndpoint.GetFileAttributesAsync(DataAccessLevel accessLevel, string fileId, PagingFilter pagingFilter, CancellationToken ct)
            => ((IContentManagerClientFileAttributeEndpoint)this).GetFileAttributesAsync(null, accessLevel, fileId, pagingFilter, ct);

        async Task<CollectionResult<FileAttributeModel>> IContentManagerClientFileAttributeEndpoint.GetFileAttributesAsync(string applicationCode, DataAccessLevel accessLevel, string fileId, PagingFilter pagingFilter, CancellationToken ct)
        {
            if (string.IsNullOrEmpty(fileId)) throw new ArgumentNullException(nameof(fileId)); ct.ThrowIfCancellationRequested();
            // Lists the attributes of one file under the OfFile segment, with the file id escaped
            // the same way as a single attribute id.
            var resource = $"{ApiVersionPrefix}/FileAttributes/OfFile/{Uri.EscapeDataString(fileId)}";
            Logger.LogInformation($"Get file attributes from {CombineUri(resource)}");
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct)).WithApplicationCode(applicationCode).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct).AddDefaultRetryPolicy();

            // With no paging filter, neither Offset nor Limit is added and the query carries only
            // accessLevel. With Offset 20 and Limit 10, the query gains Offset=20 and Limit=10.
            if (pagingFilter != null)
            {
                request = request.WithArgument("Offset", pagingFilter.Offset).WithArgument("Limit", pagingFilter.Limit);
            }

            // The body is deserialized straight into the collection type. Unlike the single-item
            // reads, this call has no acceptNotFound path.
            var result = await request.As<CollectionResult<FileAttributeModel>>();
            return result;
        }

        /// <summary>
        /// Forwards with a null applicationCode.
        /// </summary>
        Task<bool> IContentManagerClientFileAttributeEndpoint.RemoveFileAttributeAsync(DataAccessLevel accessLevel, string id, CancellationToken ct)
            => ((IContentManagerClientFileAttributeEndpoint)this).RemoveFileAttributeAsync(null, accessLevel, id, ct);

        /// <summary>
        /// Returns true only when the server answers 204 No Content.
        /// </summary>
        async Task<bool> IContentManagerClientFileAttributeEndpoint.RemoveFileAttributeAsync(string applicationCode, DataAccessLevel accessLevel, string id, CancellationToken ct)
        {
            if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id)); ct.ThrowIfCancellationRequested();
            var resource = $"{ApiVersionPrefix}/FileAttributes/{Uri.EscapeDataString(id)}";
            Logger.LogInformation($"Delete file attribute to {CombineUri(resource)}");
            var request = (await AddAuthenticationAndHeaders(Client.DeleteAsync(resource), ct)).WithApplicationCode(applicationCode).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct).AddDefaultRetryPolicy();
            // AsMessage yields the raw HttpResponseMessage, so the status code can be examined
            // instead of deserializing a body.
            var result = await request.AsMessage();
            // A 204 gives true, and another success status such as 200 gives false. A non-success
            // status that reaches this switch makes EnsureSuccessStatusCode throw
            // HttpRequestException, so false never stands for an error status.
            switch (result.StatusCode)
            {
                case HttpStatusCode.NoContent:
                    return true;
                default:
                    result.EnsureSuccessStatusCode();
                    return false;
            }
        }

        /// <summary>
        /// Forwards with a null applicationCode.
        /// </summary>
        Task<FileAttributeModel> IContentManagerClientFileAttributeEndpoint.UpdateFileAttributeAsync(DataAccessLevel accessLevel, string id, FileAttributeModelUpdate model, CancellationToken ct)
            => ((IContentManagerClientFileAttributeEndpoint)this).UpdateFileAttributeAsync(null, accessLevel, id, model, ct);

        /// <summary>
        /// Both id and model are checked before cancellation. The model becomes the PUT body, and
        /// the updated attribute is read back from the response.
        /// </summary>
        async Task<FileAttributeModel> IContentManagerClientFileAttributeEndpoint.UpdateFileAttributeAsync(string applicationCode, DataAccessLevel accessLevel, string id, FileAttributeModelUpdate model, CancellationToken ct)
        {
            if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));
            if (model == null) throw new ArgumentNullException(nameof(model)); ct.ThrowIfCancellationRequested();
            var resource = $"{ApiVersionPrefix}/FileAttributes/{Uri.EscapeDataString(id)}";
            Logger.LogInformation($"Update file attribute value to {CombineUri(resource)}");
            var request = (await AddAuthenticationAndHeaders(Client.PutAsync(resource, model), ct))
                .WithApplicationCode(applicationCode)
                .WithArgument("accessLevel", accessLevel).WithCancellationToken(ct).AddDefaultRetryPolicy();
            var result = await request.As<FileAttributeModel>();
            return result;
        }
        /// <summary>
        /// Forwards with a null applicationCode, keeping includeValue and both filters as given.
        /// </summary>
        Task<CollectionResult<FileAttributeModelSearchResult>> IContentManagerClientFileAttributeEndpoint.SearchFilesAsync(DataAccessLevel accessLevel, FileAttributeSearchFilter searchFilter, bool includeValue, PagingFilter pagingFilter, CancellationToken ct)
            => ((IContentManagerClientFileAttributeEndpoint)this).SearchFilesAsync(null, accessLevel, searchFilter, includeValue, pagingFilter, ct);
        /// <summary>
        /// Searches across files rather than within one, so no id is validated and only
        /// cancellation is checked up front. includeValue is always sent as a query argument.
        /// </summary>
        async Task<CollectionResult<FileAttributeModelSearchResult>> IContentManagerClientFileAttributeEndpoint.SearchFilesAsync(string applicationCode, DataAccessLevel accessLevel, FileAttributeSearchFilter searchFilter, bool includeValue, PagingFilter pagingFilter, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            var resource = $"{ApiVersionPrefix}/FileAttributes/Search";
            Logger.LogInformation($"Get files with attribute from {CombineUri(resource)}");
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct)).WithApplicationCode(applicationCode)
                .WithArgument("accessLevel", accessLevel).WithArgument("includeValue", includeValue).WithCancellationToken(ct).AddDefaultRetryPolicy();

            // A null searchFilter sends the search with no Code argument at all; otherwise only
            // the filter's Code property is added.
            if (searchFilter != null)
            {
                request = request.WithArgument("Code", searchFilter.Code);
            }

            // Paging works as in the attribute listing: Offset and Limit are added only for a
            // non-null filter.
            if (pagingFilter != null)
            {
                request = request.WithArgument("Offset", pagingFilter.Offset).WithArgument("Limit", pagingFilter.Limit);
            }
            var result = await request.As<CollectionResult<FileAttributeModelSearchResult>>();
            return result;
        }
        #endregion IContentManagerClientFileAttributeEndpoint

        #region IContentManagerClientFolderAttributeEndpoint
        /// <summary>
        /// Forwards with a null applicationCode.
        /// </summary>
        Task<FolderAttributeModel?> IContentManagerClientFolderAttributeEndpoint.CreateFolderAttributeAsync(DataAccessLevel accessLevel, FolderAttributeModelCreate model, CancellationToken ct)
            => ((IContentManagerClientFolderAttributeEndpoint)this).CreateFolderAttributeAsync(null, accessLevel, model, ct);

        /// <summary>
        /// No id is involved here, so only the model is required. It is sent as the POST body to
        /// the FolderAttributes collection path, and the created attribute is deserialized from the
        /// response.
        /// </summary>
        async Task<FolderAttributeModel?> IContentManagerClientFolderAttributeEndpoint.CreateFolderAttributeAsync(string applicationCode, DataAccessLevel accessLevel, FolderAttributeModelCreate model, CancellationToken ct)
        {
            if (model == null) throw new ArgumentNullException(nameof(model)); ct.ThrowIfCancellationRequested();
            var resource = $"{ApiVersionPrefix}/FolderAttributes";
            Logger.LogInformation($"Create Folder attribute to {CombineUri(resource)}");
            var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource, model), ct))
                .WithApplicationCode(applicationCode)
                .WithArgument("accessLevel", accessLevel).WithCancellationToken(ct).AddDefaultRetryPolicy();
            var result = await request.As<FolderAttributeModel>();
            return result;
        }

        /// <summary>
        /// All four GetFolderAttributeByCodeAsync overloads end in the last one: those without
        /// applicationCode pass null, and those without acceptNotFound pass false.
        /// </summary>
        Task<FolderAttributeModel?> IContentManagerClientFolderAttributeEndpoint.GetFolderAttributeByCodeAsync(DataAccessLevel accessLevel, string folderId, string code, CancellationToken ct)
            => ((IContentManagerClientFolderAttributeEndpoint)this).GetFolderAttributeByCodeAsync(null, accessLevel, folderId, code, false, ct);
        Task<FolderAttributeModel?> IContentManagerClientFolderAttributeEndpoint.GetFolderAttributeByCodeAsync(DataAccessLevel accessLevel, string folderId, string code, bool acceptNotFound, CancellationToken ct)
            => ((IContentManagerClientFolderAttributeEndpoint)this).GetFolderAttributeByCodeAsync(null, accessLevel, folderId, code, acceptNotFound, ct);
        Task<FolderAttributeModel?> IContentManagerClientFolderAttributeEndpoint.GetFolderAttributeByCodeAsync(string applicationCode, DataAccessLevel accessLevel, string folderId, string code, CancellationToken ct)
            => ((IContentManagerClientFolderAttributeEndpoint)this).GetFolderAttributeByCodeAsync(applicationCode, accessLevel, folderId, code, false, ct);
        /// <summary>
        /// folderId and code are both required and escaped separately. For example, folder "f 1"
        /// with code "x/y" builds OfFolder/f%201/byCode/x%2Fy, so neither value can break the path
        /// apart.
        /// </summary>
        async Task<FolderAttributeModel?> IContentManagerClientFolderAttributeEndpoint.GetFolderAttributeByCodeAsync(string applicationCode, DataAccessLevel accessLevel, string folderId, string code, bool acceptNotFound, CancellationToken ct)
        {
            if (string.IsNullOrEmpty(folderId)) throw new ArgumentNullException(nameof(folderId));
            if (string.IsNullOrEmpty(code)) throw new ArgumentNullException(nameof(code)); ct.ThrowIfCancellationRequested();
            var resource = $"{ApiVersionPrefix}/FolderAttributes/OfFolder/{Uri.EscapeDataString(folderId)}/byCode/{Uri.EscapeDataString(code)}";
            Logger.LogInformation($"Get Folder attribute by attribute code from {CombineUri(resource)}");
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct)).WithApplicationCode(applicationCode).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct).AddDefaultRetryPolicy();
            // acceptNotFound is passed through, so handling a missing attribute is left to
            // GetSingleResultAsync as in the id lookups.
            var result = await GetSingleResultAsync<FolderAttributeModel>(request, acceptNotFound, ct);
            return result;
        }

        /// <summary>
        /// The four GetFolderAttributeByIdAsync overloads follow the same scheme: null for a
        /// missing applicationCode and false for a missing acceptNotFound.
        /// </summary>
        Task<FolderAttributeModel?> IContentManagerClientFolderAttributeEndpoint.GetFolderAttributeByIdAsync(DataAccessLevel accessLevel, string id, CancellationToken ct)
            => ((IContentManagerClientFolderAttributeEndpoint)this).GetFolderAttributeByIdAsync(null, accessLevel, id, false, ct);
        Task<FolderAttributeModel?> IContentManagerClientFolderAttributeEndpoint.GetFolderAttributeByIdAsync(DataAccessLevel accessLevel, string id, bool acceptNotFound, CancellationToken ct)
            => ((IContentManagerClientFolderAttributeEndpoint)this).GetFolderAttributeByIdAsync(null, accessLevel, id, acceptNotFound, ct);
        Task<FolderAttributeModel?> IContentManagerClientFolderAttributeEndpoint.GetFolderAttributeByIdAsync(string applicationCode, DataAccessLevel accessLevel, string id, CancellationToken ct)
            => ((IContentManagerClientFolderAttributeEndpoint)this).GetFolderAttributeByIdAsync(applicationCode, accessLevel, id, false, ct);
        /// <summary>
        /// Uses the same flow as the file-attribute lookup by id, against the FolderAttributes
        /// path.
        /// </summary>
        async Task<FolderAttributeModel?> IContentManagerClientFolderAttributeEndpoint.GetFolderAttributeByIdAsync(string applicationCode, DataAccessLevel accessLevel, string id, bool acceptNotFound, CancellationToken ct)
        {
            if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id)); ct.ThrowIfCancellationRequested();
            var resource = $"{ApiVersionPrefix}/FolderAttributes/{Uri.EscapeDataString(id)}";
            Logger.LogInformation($"Get Folder attribute by id from {CombineUri(resource)}");
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct)).WithApplicationCode(applicationCode).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct).AddDefaultRetryPolicy();
            var result = await GetSingleResultAsync<FolderAttributeModel>(request, acceptNotFound, ct);
            return result;
        }

        Task<CollectionResult<FolderAttributeModel>> IContentManagerClientFolderAttributeEndpoint.GetFolderAttributesAsync(DataAccessLevel accessLevel, string folderId, PagingFilter pagingFilter, CancellationToken ct)
            => ((IContentManagerClientFolderAttributeEndpoint)this).GetFolderAttributesAsync(null, accessLevel, folderId, pagingFilter, ct);

        /// <summary>
        /// Mirrors the file-attribute listing: folderId is escaped into the OfFolder path, and
        /// paging arguments are added only for a non-null filter.
        /// </summary>
        async Task<CollectionResult<FolderAttributeModel>> IContentManagerClientFolderAttributeEndpoint.GetFolderAttributesAsync(string applicationCode, DataAccessLevel accessLevel, string folderId, PagingFilter pagingFilter, CancellationToken ct)
        {
            if (string.IsNullOrEmpty(folderId)) throw new ArgumentNullException(nameof(folderId)); ct.ThrowIfCancellationRequested();
            var resource = $"{ApiVersionPrefix}/FolderAttributes/OfFolder/{Uri.EscapeDataString(folderId)}";
            Logger.LogInformation($"Get Folder attributes from {CombineUri(resource)}");
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct)).WithApplicationCode(applicationCode)
                .WithArgument("accessLevel", accessLevel).WithCancellationToken(ct).AddDefaultRetryPolicy();

            if (pagingFilter != null)
            {
                request = request.WithArgument("Offset", pagingFilter.Offset).WithArgument("Limit", pagingFilter.Limit);
            }

            var result = await request.As<CollectionResult<FolderAttributeModel>>();
            return result;
        }

        /// <summary>
        /// Forwards with a null applicationCode.
        /// </summary>
        Task<bool> IContentManagerClientFolderAttributeEndpoint.RemoveFolderAttributeAsync(DataAccessLevel accessLevel, string id, CancellationToken ct)
            => ((IContentManagerClientFolderAttributeEndpoint)this).RemoveFolderAttributeAsync(null, accessLevel, id, ct);

        /// <summary>
        /// Uses the same status mapping as the file-attribute delete: 204 gives true, another
        /// success status gives false, and an error status throws from EnsureSuccessStatusCode.
        /// </summary>
        async Task<bool> IContentManagerClientFolderAttributeEndpoint.RemoveFolderAttributeAsync(string applicationCode, DataAccessLevel accessLevel, string id, CancellationToken ct)
        {
            if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id)); ct.ThrowIfCancellationRequested();
            var resource = $"{ApiVersionPrefix}/FolderAttributes/{Uri.EscapeDataString(id)}";
            Logger.LogInformation($"Delete Folder attribute to {CombineUri(resource)}");
            var request = (await AddAuthenticationAndHeaders(Client.DeleteAsync(resource), ct)).WithApplicationCode(applicationCode).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct).AddDefaultRetryPolicy();
            var result = await request.AsMessage();
            switch (result.StatusCode)
            {
                case HttpStatusCode.NoContent:
                    return true;
                default:
                    result.EnsureSuccessStatusCode();
                    return false;
            }
        }

        /// <summary>
        /// Forwards to the full update overload with a null applicationCode, leaving id, model and
        /// the token unchanged.
        /// </summary>
        Task<FolderAttributeModel> IContentManagerClientFolderAttributeEndpoint.UpdateFolderAttributeAsync(DataAccessLevel accessLevel, string id, FolderAttributeModelUpdate model, CancellationToken ct)
            => ((IContentManagerClientFolderAttributeEndpoint)this).UpdateFolderAttributeAsync(null, accessLevel, id, model, ct);
        #endregion IContentManagerClientFolderAttributeEndpoint
    }
}
