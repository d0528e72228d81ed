/*
 * Implements the search, rename and shared-content calls of the content manager client over HTTP.
 * Each method checks its arguments and cancellation, builds a versioned URL path and logs the full
 * address. It then passes the request through AddAuthenticationAndHeaders before adding query
 * arguments through the ContentManagerClientHelper extensions and a default retry policy. The
 * search methods add only the filter values that are set and return an empty array when no items
 * come back. Rename sends the model in a PUT body, and the content call returns the raw response
 * body with its ETag.
 */
using ALTEVO.Connector.Connector;
using ALTEVO.ContentManager.Connector.Options;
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
using System;
using System.Collections.Generic;
using System.Net.Http;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.ContentManager.Connector;

/// <inheritdoc />
public partial class ContentManagerClient : FileUploadApiClientBase<ContentManagerClientOptions, IConnectorTokenProvider>, IContentManagerClient, IFileUploadClient, IContentManagerClientFileAttributeEndpoint, IContentManagerClientFolderAttributeEndpoint
{
    /// <inheritdoc />
    public async Task<IList<FileModelSummary>> GetFilesAsync(string? applicationCode = null, DataAccessLevel? accessLevel = null, ContentAccess? contentAccess = null, FileSearchFilter? searchFilter = null, PagingFilter? pagingFilter = null, BaseEntityFilter? baseEntityFilter = null, CancellationToken ct = default)
    {
        // Cancellation is checked before any logging or request setup, so a cancelled token throws
        // OperationCanceledException without contacting the server.
        ct.ThrowIfCancellationRequested();

        var urlPath = $"{ApiVersionPrefix}/Files/Search";
        Logger.LogInformation($"Retrieving files from {CombineUri(urlPath)}");

        // Authentication and headers are awaited first; each extension call after that adds its
        // query argument only when the value is set, e.g. a null pagingFilter adds neither Offset
        // nor Limit.
        var request = (await AddAuthenticationAndHeaders(
            Client.GetAsync(urlPath), ct))
            .WithApplicationCode(applicationCode)
            .WithDataAccessLevel(accessLevel, contentAccess)
            .WithPagingFilter(pagingFilter)
            .WithBaseEntityFilter(baseEntityFilter)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();
        // Each search-filter value is sent as a query argument named after its property; a null
        // searchFilter or a null property adds nothing, so the server sees only the filters the
        // caller set.
        if (searchFilter?.BaseFolderId != null)
        {
            request = request.WithArgument(nameof(searchFilter.BaseFolderId), searchFilter.BaseFolderId);
        }
        if (searchFilter?.ExactPathMatch != null)
        {
            request = request.WithArgument(nameof(searchFilter.ExactPathMatch), searchFilter.ExactPathMatch);
        }
        if (searchFilter?.FileExtensions != null)
        {
            request = request.WithArgument(nameof(searchFilter.FileExtensions), searchFilter.FileExtensions);
        }
        if (searchFilter?.FilePath != null)
        {
            request = request.WithArgument(nameof(searchFilter.FilePath), searchFilter.FilePath);
        }
        CollectionResult<FileModelSummary>? result = await request.As<CollectionResult<FileModelSummary>?>();

        // A null result or null Items yields an empty array, so callers get an empty list rather
        // than null.
        return result?.Items ?? Array.Empty<FileModelSummary>();
    }

    /// <inheritdoc />
    public async Task<FileModel?> RenameFileAsync(string? applicationCode, DataAccessLevel accessLevel, string fileId, FileModelRename instance, CancellationToken ct = default)
    {
        // An empty id also throws ArgumentNullException, not ArgumentException.
        if (string.IsNullOrEmpty(fileId)) throw new ArgumentNullException(nameof(fileId));
        if (instance == null) throw new ArgumentNullException(nameof(instance));
        ct.ThrowIfCancellationRequested();

        // The id is escaped so characters such as '/' stay inside one path segment, e.g. "a/b"
        // becomes "a%2Fb".
        var urlPath = $"{ApiVersionPrefix}/Files/{Uri.EscapeDataString(fileId)}/Rename";
        Logger.LogInformation($"Renaming file on {CombineUri(urlPath)}");

        // Only the access level is sent; content access is passed as null, so no contentAccess
        // argument is added.
        return await (await AddAuthenticationAndHeaders(
            Client.PutAsync(urlPath, instance), ct))
            .WithApplicationCode(applicationCode)
            .WithDataAccessLevel(accessLevel, null)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy()
            .As<FileModel?>();
    }

    /// <inheritdoc/>
    public async Task<IList<FolderModelSummary>> GetFoldersAsync(string? applicationCode = null, DataAccessLevel? accessLevel = null, ContentAccess? contentAccess = null, FolderSearchFilter? searchFilter = null, PagingFilter? pagingFilter = null, BaseEntityFilter? baseEntityFilter = null, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var urlPath = $"{ApiVersionPrefix}/Folders/Search";
        Logger.LogInformation($"Retrieving folders from {CombineUri(urlPath)}");

        var request = (await AddAuthenticationAndHeaders(
            Client.GetAsync(urlPath), ct))
            .WithApplicationCode(applicationCode)
            .WithDataAccessLevel(accessLevel, contentAccess)
            .WithPagingFilter(pagingFilter)
            .WithBaseEntityFilter(baseEntityFilter)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();
        // Same argument rules as file search, with FolderPath in place of FilePath and no
        // FileExtensions.
        if (searchFilter?.BaseFolderId != null)
        {
            request = request.WithArgument(nameof(searchFilter.BaseFolderId), searchFilter.BaseFolderId);
        }
        if (searchFilter?.ExactPathMatch != null)
        {
            request = request.WithArgument(nameof(searchFilter.ExactPathMatch), searchFilter.ExactPathMatch);
        }
        if (searchFilter?.FolderPath != null)
        {
            request = request.WithArgument(nameof(searchFilter.FolderPath), searchFilter.FolderPath);
        }
        CollectionResult<FolderModelSummary>? result = await request.As<CollectionResult<FolderModelSummary>?>();

        return result?.Items ?? Array.Empty<FolderModelSummary>();
    }

    /// <inheritdoc />
    public async Task<IFileContentResult> GetFileContentAsync(DataAccessLevel accessLevel, string fileId, CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(fileId)) throw new ArgumentNullException(nameof(fileId));
        ct.ThrowIfCancellationRequested();

        var urlPath = $"{ApiVersionPrefix}/SharedFiles/{Uri.EscapeDataString(fileId)}";
        Logger.LogInformation($"Retrieving shared file-content from {CombineUri(urlPath)}");
        // Unlike the other calls, no application code is sent, and the single-argument overload
        // adds only accessLevel.
        var request = (await AddAuthenticationAndHeaders(
            Client.GetAsync(urlPath), ct))
            .WithDataAccessLevel(accessLevel)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();
        // The raw response is read instead of a deserialized model, so the body content and its
        // ETag header can be handed back unchanged.
        HttpResponseMessage responseMessage = await request.AsMessage();

        return new FileContentResult(responseMessage.Content, responseMessage.Headers.ETag);
    }
}
