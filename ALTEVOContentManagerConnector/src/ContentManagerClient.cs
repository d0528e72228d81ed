/*
 * Wraps the content manager HTTP API for folders and file search in a typed client. Each public
 * method is a thin overload that fills the arguments it lacks with null and forwards to one
 * private method per operation. Each private method checks its arguments and the cancellation
 * token, builds a relative path under ApiVersionPrefix and logs it. It then awaits
 * AddAuthenticationAndHeaders on a fluent request and chains the application-code, access-level,
 * paging and filter extensions, the token and the default retry policy. Collection calls unwrap a
 * CollectionResult, single reads go through GetSingleResultAsync, and delete maps a 404 to false.
 */
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;
using ALTEVO.Connector.Connector;
using ALTEVO.ContentManager.Connector.Options;
using ALTEVO.ContentManager.Contracts;
using ALTEVO.ContentManager.Contracts.Primitives.Filters;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.Extensions;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityManager.Authorization.ConnectorBase;
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Http;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.ContentManager.Contracts.Primitives;
using ALTEVO.Core.Domain.Contracts;

namespace ALTEVO.ContentManager.Connector;

/// <inheritdoc />
public partial class ContentManagerClient : FileUploadApiClientBase<ContentManagerClientOptions, IConnectorTokenProvider>, IContentManagerClient, IFileUploadClient, IContentManagerClientFileAttributeEndpoint, IContentManagerClientFolderAttributeEndpoint
{
    /// <inheritdoc />
    protected override string ApiVersionPrefix => "api/v1";

    /// <summary>
    /// Creates a ContentManagerClient instance.
    /// </summary>
    /// <param name="options">The ContentManagerClient options</param>
    /// <param name="tokenProvider">Optional token provider. If not provided, the token will not be updated.</param>
    /// <param name="headerProviders">Optional request header providers.</param>
    /// <param name="baseClient">Optional base http client. Used to build the <see cref="FluentClient"/>.</param>
    public static ContentManagerClient Create(ContentManagerClientOptions options, ILogger<ContentManagerClient> logger, IConnectorTokenProvider tokenProvider, IEnumerable<IRequestHeaderProvider> headerProviders, HttpClient baseClient = null, bool manageBaseClient = false)
        => new(options, logger, tokenProvider, headerProviders, baseClient, manageBaseClient);

    /// <summary>
    /// Gets the folder permissions client.
    /// </summary>
    public IDocumentPermissionClientAccessor FolderPermissions { get; }

    /// <summary>
    /// Gets the file permissions client.
    /// </summary>
    public IDocumentPermissionClientAccessor FilePermissions { get; }

    /// <summary>
    /// Gets the file attributes endpoint.
    /// </summary>
    public IContentManagerClientFileAttributeEndpoint FileAttributes => this;

    /// <summary>
    /// Gets the folder attributes endpoint.
    /// </summary>
    public IContentManagerClientFolderAttributeEndpoint FolderAttributes => this;

    /// <summary>
    /// Constructor.
    /// </summary>
    /// <param name="options">The ContentManagerClient options</param>
    /// <param name="tokenProvider">Optional token provider. If not provided, the token will not be updated.</param>
    /// <param name="headerProviders">Optional request header providers.</param>
    public ContentManagerClient(IOptions<ContentManagerClientOptions> options, ILogger<ContentManagerClient> logger, IConnectorTokenProvider tokenProvider, IEnumerable<IRequestHeaderProvider> headerProviders)
        : this(options?.Value, logger, tokenProvider, headerProviders)
    {
    }

    /// <summary>
    /// Constructor.
    /// </summary>
    /// <param name="options">The ContentManagerClient options</param>
    /// <param name="tokenProvider">Optional token provider. If not provided, the token will not be updated.</param>
    /// <param name="headerProviders">Optional request header providers.</param>
    public ContentManagerClient(ContentManagerClientOptions options, ILogger<ContentManagerClient> logger, IConnectorTokenProvider tokenProvider, IEnumerable<IRequestHeaderProvider> headerProviders)
        : this(options, logger, tokenProvider, headerProviders, null)
    {
    }

    /// <summary>
    /// Overload constructor to pass a baseClient to build the fluent client from.
    /// Useful when overriding the message handler in testing.
    /// </summary>
    /// <param name="options">The ContentManagerClient options</param>
    /// <param name="tokenProvider">Optional token provider. If not provided, the token will not be updated.</param>
    /// <param name="headerProviders">Optional request header providers.</param>
    /// <param name="baseClient">Optional base http client. Used to build the <see cref="FluentClient"/>.</param>
    protected ContentManagerClient(ContentManagerClientOptions options, ILogger<ContentManagerClient> logger, IConnectorTokenProvider tokenProvider,
        IEnumerable<IRequestHeaderProvider> headerProviders, HttpClient baseClient = null, bool manageBaseClient = false)
        : base(options, logger, tokenProvider, headerProviders, baseClient,
            manageBaseClient)
    {
        // Built after the base constructor has run, so Client and Logger are already available
        // here. The accessor gets the folder path, api/v1/Folders, plus CombineUri and
        // AddAuthenticationAndHeaders as delegates, so its requests are addressed and prepared the
        // same way as the ones this class sends.
        FolderPermissions = new DocumentPermissionClientAccessor($"{ApiVersionPrefix}/Folders", Client,
            Logger, CombineUri, AddAuthenticationAndHeaders, true);

        // Same wiring as the folder accessor, differing only in the base path api/v1/Files, so
        // file permission requests share this client's HTTP client, logger and header step.
        FilePermissions = new DocumentPermissionClientAccessor($"{ApiVersionPrefix}/Files", Client,
            Logger, CombineUri, AddAuthenticationAndHeaders, true);
    }

    /// <inheritdoc />
    public Task<IList<FolderModelSummary>> SearchFoldersAsync(
        string applicationCode,
        DataAccessLevel accessLevel,
        FolderSearchFilter searchFilter,
        PagingFilter pagingFilter,
        BaseEntityFilter baseEntityFilter,
        CancellationToken ct = default)
        => SearchFoldersAsync(
            applicationCode,
            accessLevel,
            null,
            searchFilter,
            pagingFilter,
            baseEntityFilter,
            ct);

    /// <inheritdoc />
    public Task<IList<FolderModelSummary>> SearchFoldersAsync(
        DataAccessLevel accessLevel,
        FolderSearchFilter searchFilter,
        PagingFilter pagingFilter,
        BaseEntityFilter baseEntityFilter,
        CancellationToken ct = default)
        => SearchFoldersAsync(
            null,
            accessLevel,
            null,
            searchFilter,
            pagingFilter,
            baseEntityFilter,
            ct);

    /// <inheritdoc />
    public Task<IList<FolderModelSummary>> SearchFoldersAsync(
        string applicationCode,
        DataAccessLevel accessLevel,
        FolderSearchFilter searchFilter,
        PagingFilter pagingFilter,
        CancellationToken ct = default)
        => SearchFoldersAsync(
            applicationCode,
            accessLevel,
            null,
            searchFilter,
            pagingFilter,
            null,
            ct);

    /// <inheritdoc />
    public Task<IList<FolderModelSummary>> SearchFoldersAsync(
        DataAccessLevel accessLevel,
        FolderSearchFilter searchFilter,
        PagingFilter pagingFilter,
        CancellationToken ct = default)
        => SearchFoldersAsync(
            null,
            accessLevel,
            null,
            searchFilter,
            pagingFilter,
            null,
            ct);

    /// <summary>
    /// Core of every SearchFoldersAsync overload in this file. Those overloads pass null for
    /// contentAccess and, where they lack them, null for applicationCode and baseEntityFilter, so
    /// the extension methods below receive null for anything the caller did not supply.
    /// </summary>
    private async Task<IList<FolderModelSummary>> SearchFoldersAsync(
        string applicationCode,
        DataAccessLevel? accessLevel,
        ContentAccess? contentAccess,
        FolderSearchFilter searchFilter,
        PagingFilter pagingFilter,
        BaseEntityFilter baseEntityFilter,
        CancellationToken ct = default)
    {
        // Checked before logging or building anything, so an already cancelled token throws
        // OperationCanceledException without any request being created.
        ct.ThrowIfCancellationRequested();
        // With ApiVersionPrefix "api/v1" this becomes api/v1/Folders/Search. The request is built
        // from this relative path, and CombineUri is used only for the log line.
        var resource = $"{ApiVersionPrefix}/Folders/Search";
        // The logged address carries only the path. The paging, filter and application-code
        // arguments added afterwards do not appear in it.
        Logger.LogInformation($"Retrieving folders from {CombineUri(resource)}");
        // Search sends the filter as query arguments with GET on the Folders/Search path, like the
        // other searches, so it never reaches the path that CreateFolderAsync posts to.
        // Authentication and headers are awaited first; the tenant, paging and filter extensions
        // are then applied to the authenticated request.
        var request = (await AddAuthenticationAndHeaders(
                Client.GetAsync(resource),
                ct))
            .WithApplicationCode(applicationCode)
            .WithDataAccessLevel(accessLevel, contentAccess)
            .WithPagingFilter(pagingFilter)
            .WithBaseEntityFilter(baseEntityFilter)
            .WithArguments(searchFilter)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();

        // The reply is read as a CollectionResult wrapper, and only its Items reach the caller;
        // anything else the wrapper carries is dropped here.
        var result = await request
            .As<CollectionResult<FolderModelSummary>>();
        // Callers never get null: a null body or null Items becomes an empty array. That array
        // implements IList but is fixed-size, so calling Add or Remove on it throws
        // NotSupportedException.
        return result?.Items ?? Array.Empty<FolderModelSummary>();
    }

    /// <inheritdoc />
    public Task<IList<FolderModelSummary>> GetFoldersAsync(
        string applicationCode,
        DataAccessLevel accessLevel,
        PagingFilter pagingFilter,
        BaseEntityFilter baseEntityFilter,
        string parentId = null,
        CancellationToken ct = default)
        => GetFoldersAsync(
            applicationCode,
            accessLevel,
            null,
            pagingFilter,
            baseEntityFilter,
            parentId,
            ct);

    /// <inheritdoc />
    public Task<IList<FolderModelSummary>> GetFoldersAsync(
        DataAccessLevel accessLevel,
        PagingFilter pagingFilter,
        BaseEntityFilter baseEntityFilter,
        string parentId = null,
        CancellationToken ct = default)
        => GetFoldersAsync(
            null,
            accessLevel,
            null,
            pagingFilter,
            baseEntityFilter,
            parentId,
            ct);

    /// <inheritdoc />
    public Task<IList<FolderModelSummary>> GetFoldersAsync(
        string applicationCode,
        DataAccessLevel accessLevel,
        PagingFilter pagingFilter,
        string parentId = null,
        CancellationToken ct = default)
        => GetFoldersAsync(
            applicationCode,
            accessLevel,
            null,
            pagingFilter,
            null,
            parentId,
            ct);

    /// <inheritdoc />
    public Task<IList<FolderModelSummary>> GetFoldersAsync(
        DataAccessLevel accessLevel,
        PagingFilter pagingFilter,
        string parentId = null,
        CancellationToken ct = default)
        => GetFoldersAsync(
            null,
            accessLevel,
            null,
            pagingFilter,
            null,
            parentId,
            ct);

    /// <summary>
    /// Shared listing path. It uses GET on the Folders path, with the paging and entity
    /// filters carried as request extensions rather than a body.
    /// </summary>
    private async Task<IList<FolderModelSummary>> GetFoldersAsync(
        string applicationCode,
        DataAccessLevel? accessLevel,
        ContentAccess? contentAccess,
        PagingFilter pagingFilter,
        BaseEntityFilter baseEntityFilter,
        string parentId,
        CancellationToken ct = default)
    {
        // As in the search path, cancellation is checked up front. The same token is later handed
        // both to the header step and to the request itself.
        ct.ThrowIfCancellationRequested();
        // Listing uses the plain path api/v1/Folders, the same one CreateFolderAsync posts to;
        // only the HTTP method tells listing and creation apart.
        var resource = $"{ApiVersionPrefix}/Folders";
        Logger.LogInformation($"Retrieving folders from {CombineUri(resource)}");
        // The header step is awaited before any extension is chained, so the application code,
        // access level, paging and entity filter are applied to the request it returns.
        var request = (await AddAuthenticationAndHeaders(
                Client.GetAsync(resource),
                ct))
            .WithApplicationCode(applicationCode)
            .WithDataAccessLevel(accessLevel, contentAccess)
            .WithPagingFilter(pagingFilter)
            .WithBaseEntityFilter(baseEntityFilter)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();

        // Only a null parentId leaves the argument out. An empty string passes this check and is
        // sent as a parentId with an empty value.
        if (parentId != null)
        {
            // The argument is appended after the retry policy has been attached. Nothing has been
            // sent yet, because the fluent request is only dispatched when it is awaited through
            // As below.
            request = request
                .WithArgument("parentId", parentId);
        }

        // Awaiting As sends the request and deserializes the body into the wrapper.
        var result = await request
            .As<CollectionResult<FolderModelSummary>>();

        // Same empty-array fallback as the search path, so an empty or missing body lists no
        // folders.
        return result?.Items ?? Array.Empty<FolderModelSummary>();
    }

    /// <inheritdoc />
    public Task<FolderModel> GetFolderAsync(
        string applicationCode,
        DataAccessLevel accessLevel,
        string folderId,
        BaseEntityFilter baseEntityFilter,
        bool acceptNotFound = false,
        CancellationToken ct = default)
        => GetFolderAsync(
            applicationCode,
            accessLevel,
            null,
            folderId,
            baseEntityFilter,
            acceptNotFound,
            ct);

    /// <inheritdoc />
    public Task<FolderModel> GetFolderAsync(
        DataAccessLevel accessLevel,
        string folderId,
        BaseEntityFilter baseEntityFilter,
        bool acceptNotFound = false,
        CancellationToken ct = default)
        => GetFolderAsync(
            null,
            accessLevel,
            null,
            folderId,
            baseEntityFilter,
            acceptNotFound,
            ct);

    /// <inheritdoc />
    public Task<FolderModel> GetFolderAsync(
        string applicationCode,
        DataAccessLevel accessLevel,
        string folderId,
        bool acceptNotFound = false,
        CancellationToken ct = default)
        => GetFolderAsync(
            applicationCode,
            accessLevel,
            null,
            folderId,
            null,
            acceptNotFound,
            ct);

    /// <inheritdoc />
    public Task<FolderModel> GetFolderAsync(
        DataAccessLevel accessLevel,
        string folderId,
        bool acceptNotFound = false,
        CancellationToken ct = default)
        => GetFolderAsync(
            null,
            accessLevel,
            null,
            folderId,
            null,
            acceptNotFound,
            ct);

    /// <summary>
    /// Single-folder read shared by all four public GetFolderAsync overloads. Those overloads pass
    /// null for contentAccess and for whichever of applicationCode and baseEntityFilter they lack.
    /// Unlike the listing path, it takes no paging filter.
    /// </summary>
    private async Task<FolderModel> GetFolderAsync(
        string applicationCode,
        DataAccessLevel? accessLevel,
        ContentAccess? contentAccess,
        string folderId,
        BaseEntityFilter baseEntityFilter,
        bool acceptNotFound,
        CancellationToken ct = default)
    {
        // IsNullOrEmpty rejects an empty id too, with ArgumentNullException rather than
        // ArgumentException. This happens before cancellation is checked or anything is logged.
        if (string.IsNullOrEmpty(folderId))
            throw new ArgumentNullException(nameof(folderId));

        ct.ThrowIfCancellationRequested();
        // EscapeDataString keeps the id a single path segment: an id such as a/b becomes a%2Fb, so
        // it cannot add segments to the Folders path.
        var resource = $"{ApiVersionPrefix}/Folders/{Uri.EscapeDataString(folderId)}";

        Logger.LogInformation($"Retrieving folder from {CombineUri(resource)}");
        // The entity filter and access level go on the request as with the listing, but no paging
        // filter is applied to a single read.
        var request = (await AddAuthenticationAndHeaders(
                Client.GetAsync(resource),
                ct))
            .WithApplicationCode(applicationCode)
            .WithDataAccessLevel(accessLevel, contentAccess)
            .WithBaseEntityFilter(baseEntityFilter)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();

        // Whether a missing folder throws or yields a result is left to GetSingleResultAsync,
        // which receives acceptNotFound exactly as the caller gave it. Its result is returned
        // unchanged.
        var result = await GetSingleResultAsync<FolderModel>(
            request,
            acceptNotFound,
            ct);

        return result;
    }


    /// <inheritdoc />
    public Task<FolderModel> CreateFolderAsync(
        string applicationCode,
        DataAccessLevel accessLevel,
        FolderModelCreate instance,
        CancellationToken ct = default)
        => CreateFolderAsync(applicationCode, accessLevel, null, instance, ct);

    /// <inheritdoc />
    public Task<FolderModel> CreateFolderAsync(
        DataAccessLevel accessLevel,
        FolderModelCreate instance,
        CancellationToken ct = default)
        => CreateFolderAsync(null, accessLevel, null, instance, ct);

    /// <summary>
    /// Shared by both CreateFolderAsync overloads. Unlike the reads, it takes no filters, only the
    /// application code, the access level and the body.
    /// </summary>
    private async Task<FolderModel> CreateFolderAsync(
        string applicationCode,
        DataAccessLevel? accessLevel,
        ContentAccess? contentAccess,
        FolderModelCreate instance,
        CancellationToken ct = default)
    {
        // A null body is rejected before any request is built. The fields inside it are not
        // checked here.
        if (instance == null)
            throw new ArgumentNullException(nameof(instance));

        // Cancellation is checked after argument validation, so a null body throws
        // ArgumentNullException even when the token is already cancelled.
        ct.ThrowIfCancellationRequested();
        // Same path as the listing call; sending a POST with a body is what makes this call a
        // create.
        var resource = $"{ApiVersionPrefix}/Folders";

        // Logged before the header step runs, so this line appears even if preparing the request
        // fails afterwards.
        Logger.LogInformation($"Creating folder on {CombineUri(resource)}");
        // PostAsync carries instance as the request body. Unlike DeleteFolderAsync,
        // ignoreHttpErrors is not set, so an error status is not turned into a return value here.
        var request = (await AddAuthenticationAndHeaders(
                Client.PostAsync(resource, instance),
                ct))
            .WithApplicationCode(applicationCode)
            .WithDataAccessLevel(accessLevel, contentAccess)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();

        // The response body is read as the created FolderModel and returned as is, with no null
        // fallback, unlike the collection methods.
        var result = await request.As<FolderModel>();

        return result;
    }

    /// <inheritdoc />
    public Task<bool> DeleteFolderAsync(
        string applicationCode,
        DataAccessLevel accessLevel,
        string folderId,
        bool includeSubFoldersAndFiles = false,
        CancellationToken ct = default)
        => DeleteFolderAsync(
            applicationCode,
            accessLevel,
            null,
            folderId,
            includeSubFoldersAndFiles,
            ct);

    /// <inheritdoc />
    public Task<bool> DeleteFolderAsync(
        DataAccessLevel accessLevel,
        string folderId,
        bool includeSubFoldersAndFiles = false,
        CancellationToken ct = default)
        => DeleteFolderAsync(
            null,
            accessLevel,
            null,
            folderId,
            includeSubFoldersAndFiles,
            ct);

    /// <summary>
    /// Shared by both DeleteFolderAsync overloads. It returns true on success and false only for a
    /// 404, and throws for any other failing status. Callers can therefore treat a folder that is
    /// already gone as a non-error.
    /// </summary>
    private async Task<bool> DeleteFolderAsync(
        string applicationCode,
        DataAccessLevel? accessLevel,
        ContentAccess? contentAccess,
        string folderId,
        bool includeSubFoldersAndFiles,
        CancellationToken ct = default)
    {
        // Same empty-or-null rule as GetFolderAsync, checked before cancellation.
        if (string.IsNullOrEmpty(folderId))
            throw new ArgumentNullException(nameof(folderId));

        ct.ThrowIfCancellationRequested();
        // Escaped the same way as in GetFolderAsync, so the id stays one segment.
        var resource = $"{ApiVersionPrefix}/Folders/{Uri.EscapeDataString(folderId)}";

        Logger.LogInformation($"Deleting folder on {CombineUri(resource)}");
        // ignoreHttpErrors lets an error status come back as a response message instead of an
        // exception, so the status can be inspected below. includeSubFoldersAndFiles is always
        // sent, as true or false.
        var request = (await AddAuthenticationAndHeaders(
                Client.DeleteAsync(resource),
                ct))
            .WithApplicationCode(applicationCode)
            .WithDataAccessLevel(accessLevel, contentAccess)
            .WithArgument("includeSubFoldersAndFiles", includeSubFoldersAndFiles)
            .WithOptions(ignoreHttpErrors: true)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();

        // AsMessage returns the raw HttpResponseMessage, and only its status code is read; the
        // body is ignored.
        var result = await request.AsMessage();

        // A 404 counts as nothing deleted. This check runs before EnsureSuccessStatusCode, which
        // would otherwise throw for it.
        if (result.StatusCode == HttpStatusCode.NotFound)
            return false;

        // Any other non-success status, such as 403 or 500, throws HttpRequestException here.
        result.EnsureSuccessStatusCode();

        // Reached only when the status is in the 2xx range.
        return true;
    }

    /// <inheritdoc />
    public Task<IList<FileModelSummary>> SearchFilesAsync(
        string applicationCode,
        DataAccessLevel accessLevel,
        FileSearchFilter searchFilter,
        PagingFilter pagingFilter,
        BaseEntityFilter baseEntityFilter,
        CancellationToken ct = default)
        => SearchFilesAsync(
            applicationCode,
            accessLevel,
            null,
            searchFilter,
            pagingFilter,
            baseEntityFilter,
            ct);

    /// <inheritdoc />
    public Task<IList<FileModelSummary>> SearchFilesAsync(
        DataAccessLevel accessLevel,
        FileSearchFilter searchFilter,
        PagingFilter pagingFilter,
        BaseEntityFilter baseEntityFilter,
        CancellationToken ct = default)
        => SearchFilesAsync(
            null,
            accessLevel,
            null,
            searchFilter,
            pagingFilter,
            baseEntityFilter,
            ct);

    /// <inheritdoc />
    public Task<IList<FileModelSummary>> SearchFilesAsync(
        string applicationCode,
        DataAccessLevel accessLevel,
        FileSearchFilter searchFilter,
        PagingFilter pagingFilter,
        CancellationToken ct = default)
        => SearchFilesAsync(
            applicationCode,
            accessLevel,
            null,
            searchFilter,
            pagingFilter,
            null,
            ct);

    /// <inheritdoc />
    public Task<IList<FileModelSummary>> SearchFilesAsync(
        DataAccessLevel accessLevel,
        FileSearchFilter searchFilter,
        PagingFilter pagingFilter,
        CancellationToken ct = default)
        => SearchFilesAsync(
            null,
            accessLevel,
            null,
            searchFilter,
            pagingFilter,
            null,
            ct);
}
