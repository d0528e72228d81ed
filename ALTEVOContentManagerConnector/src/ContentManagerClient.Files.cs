/*
 * Wraps the Content Manager service's file endpoints: listing a folder's files, searching, reading
 * a file's info by id or by path, and creating, deleting, renaming, copying and moving files. Each
 * public overload fills in whatever the caller did not pass (application code, content access,
 * filters) with null and hands off to a private method that does the work. Every private worker
 * follows the same order: validate arguments, check the cancellation token, build an escaped
 * resource path, log the full URL, attach authentication and headers, add the optional tenant,
 * access and filter arguments, set retry and cancellation, and send.
 */
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Http;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.ContentManager.Connector.Options;
using ALTEVO.Connector.Connector;
using ALTEVO.ContentManager.Contracts;
using ALTEVO.ContentManager.Contracts.Primitives;
using ALTEVO.ContentManager.Contracts.Primitives.Filters;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.Extensions;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;

namespace ALTEVO.ContentManager.Connector;

public partial class ContentManagerClient
    : FileUploadApiClientBase<ContentManagerClientOptions, IConnectorTokenProvider>, IContentManagerClient,
        IFileUploadClient, IContentManagerClientFileAttributeEndpoint, IContentManagerClientFolderAttributeEndpoint
{
    #region File

    /// <inheritdoc />
    public async Task<IList<FileModelSummary>> GetFilesAsync(string? applicationCode, DataAccessLevel accessLevel,
        PagingFilter pagingFilter, string folderId, BaseEntityFilter baseEntityFilter, bool? includeHiddenForPath,
        CancellationToken ct = default)
    {
        // Listing overloads differ only in which optional inputs they accept; none of them sets
        // ContentAccess, so it always reaches the worker as null.
        return await GetFilesAsync(applicationCode, accessLevel, null, pagingFilter, folderId,
            baseEntityFilter, includeHiddenForPath, ct);
    }

    /// <inheritdoc />
    public async Task<IList<FileModelSummary>> GetFilesAsync(DataAccessLevel accessLevel, PagingFilter pagingFilter,
        string folderId, BaseEntityFilter baseEntityFilter, bool? includeHiddenForPath,
        CancellationToken ct = default)
    {
        // Without an application code, null is passed on, and WithApplicationCode receives null
        // for the request.
        return await GetFilesAsync(null, accessLevel, null, pagingFilter, folderId,
            baseEntityFilter, includeHiddenForPath, ct);
    }

    /// <inheritdoc />
    public async Task<IList<FileModelSummary>> GetFilesAsync(string? applicationCode, DataAccessLevel accessLevel,
        PagingFilter pagingFilter, string folderId, BaseEntityFilter baseEntityFilter,
        CancellationToken ct = default)
    {
        // Omitting includeHiddenForPath passes null, so the worker adds no query argument for it.
        return await GetFilesAsync(applicationCode, accessLevel, null, pagingFilter, folderId,
            baseEntityFilter, null, ct);
    }

    /// <inheritdoc />
    public async Task<IList<FileModelSummary>> GetFilesAsync(DataAccessLevel accessLevel, PagingFilter pagingFilter,
        string folderId, BaseEntityFilter baseEntityFilter, CancellationToken ct = default)
    {
        return await GetFilesAsync(null, accessLevel, null, pagingFilter, folderId,
            baseEntityFilter, null, ct);
    }

    /// <inheritdoc />
    public async Task<IList<FileModelSummary>> GetFilesAsync(string? applicationCode, DataAccessLevel accessLevel,
        PagingFilter pagingFilter, string folderId, CancellationToken ct = default)
    {
        // Both the base entity filter and includeHiddenForPath become null here.
        return await GetFilesAsync(applicationCode, accessLevel, null, pagingFilter, folderId, null, null, ct);
    }

    /// <inheritdoc />
    public async Task<IList<FileModelSummary>> GetFilesAsync(DataAccessLevel accessLevel, PagingFilter pagingFilter,
        string folderId, CancellationToken ct = default)
    {
        // The simplest listing form: only access level, paging and folder are sent.
        return await GetFilesAsync(null, accessLevel, null, pagingFilter, folderId, null, null, ct);
    }
    
    /// <summary>
    /// Shared worker for every GetFilesAsync overload; it returns the Items of the service's
    /// CollectionResult, or an empty list when there is nothing to read.
    /// </summary>
    private async Task<IList<FileModelSummary>> GetFilesAsync(string? applicationCode,
        DataAccessLevel? accessLevel, ContentAccess? contentAccess, PagingFilter pagingFilter, string folderId,
        BaseEntityFilter? baseEntityFilter, bool? includeHiddenForPath,
        CancellationToken ct = default)
    {
        // Checking the token before any work means a cancelled call fails without logging or
        // sending a request.
        ct.ThrowIfCancellationRequested();

        // EscapeDataString also escapes slashes, so a folderId such as "a/b c" becomes "a%2Fb%20c"
        // and stays a single path segment instead of adding routes.
        var resource = $"{ApiVersionPrefix}/Folders/{Uri.EscapeDataString(folderId)}/Files";

        // Logs only the combined base URL and resource; query arguments added below do not appear
        // in this message.
        Logger.LogInformation("Retrieving files from {Url}",
            CombineUri(resource));

        // Authentication and headers are awaited first, because the later builder calls chain on
        // the request that step returns. Typing the result as IRequest allows it to be reassigned
        // when the optional argument is added further down.
        var result = (IRequest)(await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithApplicationCode(applicationCode)
            .WithDataAccessLevel(accessLevel, contentAccess)
            .WithPagingFilter(pagingFilter)
            .WithBaseEntityFilter(baseEntityFilter)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();

        // The argument is sent only when the caller supplied a value, so the server's own default
        // applies otherwise. The name comes from nameof, giving the query key
        // "includeHiddenForPath".
        if (includeHiddenForPath.HasValue)
        {
            result = result.WithArgument(nameof(includeHiddenForPath), includeHiddenForPath.Value);
        }
        
        // Sending happens here; the response body is deserialized into a collection wrapper.
        var identity = await result.As<CollectionResult<FileModelSummary>>();

        // A null wrapper or null Items gives back an empty list, so callers never receive null.
        return identity?.Items ?? [];
    }

    /// <summary>
    /// Searches files across folders. Each search field is sent as its own query argument only when
    /// it holds text.
    /// </summary>
    private async Task<IList<FileModelSummary>> SearchFilesAsync(string? applicationCode,
        DataAccessLevel? accessLevel, ContentAccess? contentAccess, FileSearchFilter? searchFilter,
        PagingFilter? pagingFilter, BaseEntityFilter? baseEntityFilter,
        CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        // The search endpoint is fixed; the criteria go in the query string rather than in the
        // path.
        var resource = $"{ApiVersionPrefix}/Files/Search";

        Logger.LogInformation("Searching Files at {Url}",
            CombineUri(resource));

        var response = (IRequest)(await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithApplicationCode(applicationCode)
            .WithDataAccessLevel(accessLevel, contentAccess);

        // A null searchFilter is allowed and simply adds no search criteria, leaving only access,
        // paging and entity filters.
        if (searchFilter is not null)
        {
            // Null and empty strings are both skipped, so an empty Path is never sent as a blank
            // argument.
            if (!string.IsNullOrEmpty(searchFilter.Path))
            {
                // nameof(searchFilter.Path) evaluates to "Path", so the query key is the property
                // name without the variable prefix.
                response = response.WithArgument(nameof(searchFilter.Path), searchFilter.Path);
            }

            if (!string.IsNullOrEmpty(searchFilter.FullTextSearchPhrase))
            {
                // The phrase is passed as given; this client does no tokenizing or trimming.
                response = response.WithArgument(nameof(searchFilter.FullTextSearchPhrase),
                    searchFilter.FullTextSearchPhrase);
            }

            if (!string.IsNullOrEmpty(searchFilter.Tags))
            {
                // Tags travel as a single string argument, in whatever format the caller gives
                // them.
                response = response.WithArgument(nameof(searchFilter.Tags), searchFilter.Tags);
            }
        }

        // Paging and entity filters are accepted as null here, unlike the folder listing, where
        // the paging filter is not nullable.
        response = response
            .WithPagingFilter(pagingFilter)
            .WithBaseEntityFilter(baseEntityFilter)
            .AddDefaultRetryPolicy()
            .WithCancellationToken(ct);

        // Same deserialization as the folder listing, so the result shape matches between search
        // and listing.
        var identity = await response.As<CollectionResult<FileModelSummary>>();

        return identity?.Items ?? [];
    }
    
    /// <inheritdoc />
    public async Task<FileModel?> GetFileAsync(DataAccessLevel accessLevel, string fileId,
        BaseEntityFilter baseEntityFilter, bool acceptNotFound = false, CancellationToken ct = default)
    {
        // The file overloads forward acceptNotFound unchanged; it decides how a missing file is
        // reported.
        return await GetFileAsync(null, accessLevel, null, fileId, baseEntityFilter, acceptNotFound, ct);
    }

    /// <inheritdoc />
    public async Task<FileModel?> GetFileAsync(string? applicationCode, DataAccessLevel accessLevel, string fileId,
        BaseEntityFilter baseEntityFilter, bool acceptNotFound = false, CancellationToken ct = default)
    {
        // Application code is forwarded; content access is fixed to null.
        return await GetFileAsync(applicationCode, accessLevel, null, fileId, baseEntityFilter, acceptNotFound, ct);
    }

    /// <inheritdoc />
    public async Task<FileModel?> GetFileAsync(DataAccessLevel accessLevel, string fileId,
        bool acceptNotFound = false, CancellationToken ct = default)
    {
        // The overloads without a filter pass null, so no entity filter arguments are added.
        return await GetFileAsync(null, accessLevel, null, fileId, null, acceptNotFound, ct);
    }

    /// <inheritdoc />
    public async Task<FileModel?> GetFileAsync(string? applicationCode, DataAccessLevel accessLevel, string fileId,
        bool acceptNotFound = false, CancellationToken ct = default)
    {
        // Last GetFileAsync form: application code without a base entity filter.
        return await GetFileAsync(applicationCode, accessLevel, null, fileId, null, acceptNotFound, ct);
    }
    
    /// <summary>
    /// Worker that reads a single file's info record by its id.
    /// </summary>
    private async Task<FileModel?> GetFileAsync(string? applicationCode,
        DataAccessLevel? accessLevel, ContentAccess? contentAccess, string fileId, BaseEntityFilter? baseEntityFilter, bool acceptNotFound = false,
        CancellationToken ct = default)
    {
        // An empty id is rejected with ArgumentNullException as well as a null one, so "" never
        // produces a malformed "/Files//Info" path.
        if (string.IsNullOrEmpty(fileId)) throw new ArgumentNullException(nameof(fileId));
        ct.ThrowIfCancellationRequested();

        // The "/Info" suffix asks for the file's information record by id.
        var resource = $"{ApiVersionPrefix}/Files/{Uri.EscapeDataString(fileId)}/Info";

        Logger.LogInformation("Retrieving file from {Url}",
            CombineUri(resource));

        var result = (IRequest)(await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithApplicationCode(applicationCode)
            .WithDataAccessLevel(accessLevel, contentAccess)
            .WithBaseEntityFilter(baseEntityFilter)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();

        // The acceptNotFound flag goes to GetSingleResultAsync, which decides what a not-found
        // response turns into; the return type allows null.
        var identity = await GetSingleResultAsync<FileModel>(result, acceptNotFound, ct);

        return identity;
    }
    
    /// <inheritdoc />
    public async Task<FileModel?> GetFileByPathAsync(string applicationCode, DataAccessLevel accessLevel,
        string path, bool acceptNotFound = false, CancellationToken ct = default)
    {
        // Path-based lookups share one worker; only the application code differs between
        // overloads.
        return await GetFileByPathAsync(applicationCode, accessLevel, null, path, acceptNotFound, ct);
    }

    /// <inheritdoc />
    public async Task<FileModel?> GetFileByPathAsync(DataAccessLevel accessLevel, string path,
        bool acceptNotFound = false, CancellationToken ct = default)
    {
        // Without an application code, null is forwarded.
        return await GetFileByPathAsync(null, accessLevel, null, path, acceptNotFound, ct);
    }
    
    /// <summary>
    /// Looks up a file by its path rather than its id.
    /// </summary>
    private async Task<FileModel?> GetFileByPathAsync(string? applicationCode,
        DataAccessLevel? accessLevel, ContentAccess? contentAccess, string path,
        bool acceptNotFound = false, CancellationToken ct = default)
    {
        // An empty path fails before any request, in the same way as an empty id.
        if (string.IsNullOrEmpty(path)) throw new ArgumentNullException(nameof(path));
        ct.ThrowIfCancellationRequested();

        // The whole path is escaped into one segment, so "docs/a.pdf" becomes "docs%2Fa.pdf" after
        // "Info/Path/".
        var resource = $"{ApiVersionPrefix}/Files/Info/Path/{Uri.EscapeDataString(path)}";

        Logger.LogInformation("Retrieving file from {Url}",
            CombineUri(resource));

        // No base entity filter is applied to path lookups.
        var result = (IRequest)(await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithApplicationCode(applicationCode)
            .WithDataAccessLevel(accessLevel, contentAccess)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();

        // Not-found handling matches GetFileAsync because both use the same helper.
        var identity = await GetSingleResultAsync<FileModel>(result, acceptNotFound, ct);

        return identity;
    }

    /// <inheritdoc />
    public async Task<FileModel> CreateFileAsync(DataAccessLevel accessLevel, FileModelCreate instance,
        string uploadId, CancellationToken ct = default)
    {
        // Creation needs an uploadId, which ties the new file record to content that was uploaded
        // earlier.
        return await CreateFileAsync(null, accessLevel, null, instance, uploadId, ct);
    }

    /// <inheritdoc />
    public async Task<FileModel> CreateFileAsync(string? applicationCode, DataAccessLevel accessLevel,
        FileModelCreate instance, string uploadId,
        CancellationToken ct = default)
    {
        // Application code is forwarded; content access stays null.
        return await CreateFileAsync(applicationCode, accessLevel, null, instance, uploadId, ct);
    }
    
    /// <summary>
    /// Posts the file metadata to an endpoint keyed by the upload id and returns the created model.
    /// </summary>
    private async Task<FileModel> CreateFileAsync(string? applicationCode,
        DataAccessLevel? accessLevel, ContentAccess? contentAccess, FileModelCreate instance, string uploadId,
        CancellationToken ct = default)
    {
        // Both the body and the upload id are checked before the token, so bad arguments throw
        // even when the token is already cancelled.
        if (instance == null) throw new ArgumentNullException(nameof(instance));
        if (string.IsNullOrEmpty(uploadId)) throw new ArgumentNullException(nameof(uploadId));
        ct.ThrowIfCancellationRequested();

        // The upload id, not a file id, forms the resource path.
        var resource = $"{ApiVersionPrefix}/Files/{Uri.EscapeDataString(uploadId)}";

        Logger.LogInformation("Creating file on {Url}",
            CombineUri(resource));

        // The instance is sent as the POST body.
        var result = (IRequest)(await AddAuthenticationAndHeaders(Client.PostAsync(resource, instance), ct))
            .WithApplicationCode(applicationCode)
            .WithDataAccessLevel(accessLevel, contentAccess)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();

        // As<FileModel> deserializes the body; no not-found branch exists, unlike the lookup
        // methods.
        var identity = await result.As<FileModel>();

        return identity;
    }

    /// <inheritdoc />
    public async Task<bool> DeleteFileAsync(DataAccessLevel accessLevel, string fileId, CancellationToken ct = default)
    {
        // Deletion reports whether a file was removed instead of throwing when it is missing.
        return await DeleteFileAsync(null, accessLevel, null, fileId, ct);
    }

    /// <inheritdoc />
    public async Task<bool> DeleteFileAsync(string? applicationCode, DataAccessLevel accessLevel, string fileId,
        CancellationToken ct = default)
    {
        // The application-code form of delete forwards to the same worker.
        return await DeleteFileAsync(applicationCode, accessLevel, null, fileId, ct);
    }
    
    /// <summary>
    /// Sends a DELETE and turns the status code into a boolean.
    /// </summary>
    private async Task<bool> DeleteFileAsync(string? applicationCode,
        DataAccessLevel? accessLevel, ContentAccess? contentAccess, string fileId, CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(fileId)) throw new ArgumentNullException(nameof(fileId));
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Files/{Uri.EscapeDataString(fileId)}";

        Logger.LogInformation("Deleting file on {Url}",
            CombineUri(resource));

        // ignoreHttpErrors is set so that a 404 comes back as a response message instead of an
        // exception, which lets the checks below inspect it.
        var result = (IRequest)(await AddAuthenticationAndHeaders(Client.DeleteAsync(resource), ct))
            .WithApplicationCode(applicationCode)
            .WithDataAccessLevel(accessLevel, contentAccess)
            .WithOptions(ignoreHttpErrors: true)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();

        // AsMessage returns the raw HTTP response, so the status can be read directly.
        var response = await result.AsMessage();

        // A missing file means false: nothing to delete is not treated as an error.
        if (response.StatusCode == HttpStatusCode.NotFound)
            return false;

        // Any other failure status, such as 403 or 500, still throws HttpRequestException here.
        response.EnsureSuccessStatusCode();

        // True is returned only for a success status.
        return true;
    }

    /// <inheritdoc />
    public Task<FileModel> RenameFileAsync(DataAccessLevel accessLevel, string fileId,
        FileModelRename instance, CancellationToken ct = default)
    {
        // Returns the task directly without awaiting, since no work follows the call.
        return RenameFileAsync(null, accessLevel, fileId, instance, ct);
    }

    /// <inheritdoc />
    public async Task<FileModel> RenameFileAsync(string? applicationCode, DataAccessLevel accessLevel,
        string fileId, FileModelRename instance, CancellationToken ct = default)
    {
        // Rename validates the id before the body, so a call with both missing reports fileId.
        if (string.IsNullOrEmpty(fileId)) throw new ArgumentNullException(nameof(fileId));
        if (instance == null) throw new ArgumentNullException(nameof(instance));
        ct.ThrowIfCancellationRequested();

        // Rename is a PUT to the file's "/Rename" sub-resource, carrying the new-name model as the
        // body.
        var resource = $"{ApiVersionPrefix}/Files/{Uri.EscapeDataString(fileId)}/Rename";

        Logger.LogInformation("Renaming file on {Url}",
            CombineUri(resource));

        var result = (IRequest)(await AddAuthenticationAndHeaders(Client.PutAsync(resource, instance), ct))
            .WithApplicationCode(applicationCode)
            .WithDataAccessLevel(accessLevel, null)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();

        var identity = await result.As<FileModel>();

        return identity;
    }

    /// <inheritdoc />
    public async Task<FileModel> CopyFileAsync(DataAccessLevel accessLevel, string fileId, FileModelCopy instance,
        CancellationToken ct = default)
    {
        // Copy follows the same pattern as the other overloads, with null application code and
        // content access.
        return await CopyFileAsync(null, accessLevel, null, fileId, instance, ct);
    }

    /// <inheritdoc />
    public async Task<FileModel> CopyFileAsync(string? applicationCode, DataAccessLevel accessLevel, string fileId,
        FileModelCopy instance, CancellationToken ct = default)
    {
        // The application-code form forwards to the same copy worker.
        return await CopyFileAsync(applicationCode, accessLevel, null, fileId, instance, ct);
    }
    
    /// <summary>
    /// Posts a copy request for a source file and returns the model the service sends back.
    /// </summary>
    private async Task<FileModel> CopyFileAsync(string? applicationCode,
        DataAccessLevel? accessLevel, ContentAccess? contentAccess, string fileId, FileModelCopy instance,
        CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(fileId)) throw new ArgumentNullException(nameof(fileId));
        if (instance == null) throw new ArgumentNullException(nameof(instance));
        ct.ThrowIfCancellationRequested();

        // The source file id is in the path; the body describes the copy.
        var resource = $"{ApiVersionPrefix}/Files/{Uri.EscapeDataString(fileId)}/Copy";

        Logger.LogInformation("Copying file on {Url}",
            CombineUri(resource));

        var result = (IRequest)(await AddAuthenticationAndHeaders(Client.PostAsync(resource, instance), ct))
            .WithApplicationCode(applicationCode)
            .WithDataAccessLevel(accessLevel, contentAccess)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();

        // The returned model is deserialized from the response body.
        var identity = await result.As<FileModel>();

        return identity;
    }
    
    /// <inheritdoc />
    public async Task<FileModel> MoveFileAsync(string? applicationCode, DataAccessLevel accessLevel, string fileId,
        FileModelMove instance, CancellationToken ct = default)
    {
        // Move is offered only with an application code; the caller may still pass null for it,
        // and content access is fixed to null.
        return await MoveFileAsync(applicationCode, accessLevel, null, fileId, instance, ct);
    }
    
    #endregion
}
