using ALTEVO.Connector.Connector;
using ALTEVO.ContentManager.Connector.Options;
using ALTEVO.ContentManager.Contracts;
using ALTEVO.ContentManager.Contracts.Primitives;
using ALTEVO.ContentManager.Contracts.Primitives.Filters;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.Extensions;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;
using System;
using System.IO;
using System.Net.Http;
using System.Threading;
using System.Threading.Tasks;

#nullable enable
namespace ALTEVO.ContentManager.Connector;

public partial class ContentManagerClient :
    FileUploadApiClientBase<ContentManagerClientOptions, IConnectorTokenProvider>,
    IContentManagerClient,
    IFileUploadClient,
    IContentManagerClientFileAttributeEndpoint,
    IContentManagerClientFolderAttributeEndpoint
{
    #region Private classes 

    /// <summary>
    /// Wraps the HTTP content so headers are read on demand. ETag is taken from the response
    /// headers once, when the object is built. The wrapper owns the content, so it must outlive any
    /// stream taken from it.
    /// </summary>
    private class FileContentResult : IFileContentResult
    {
        private readonly HttpContent _content;

        public FileContentResult(HttpContent content, System.Net.Http.Headers.EntityTagHeaderValue? eTag)
        {
            _content = content;
            ETag = eTag?.ToString();
        }

        public long? ContentLength => _content.Headers.ContentLength;

        public string? FileName => _content.Headers.ContentDisposition?.FileName;

        public string? ContentType => _content.Headers.ContentType?.ToString();

        public DateTimeOffset? LastModified => _content.Headers.LastModified;

        public string? ETag { get; }

        /// <summary>
        /// Each call returns the stream that HttpContent gives back. Whether that stream can be
        /// read a second time depends on how the content was buffered.
        /// </summary>
        public Task<Stream> ReadContentAsStreamAsync()
        {
            return _content.ReadAsStreamAsync();
        }
    }

    #endregion

#if ALTERNATE_RENDERING // repeats of the file-attribute members ContentManagerClient.MoveDownloadsTokensFileAttributes/.AttributeEndpoints implement; left out of the build
    #region File attributes

    async Task<FileAttributeModel> IContentManagerClientFileAttributeEndpoint.CreateFileAttributeAsync(string? applicationCode, DataAccessLevel accessLevel, FileAttributeModelCreate model, CancellationToken ct)
    {
        // The model becomes the POST body, so a null model is rejected before any request is
        // built.
        if (model is null) throw new ArgumentNullException(nameof(model));
        // Cancellation is checked before any logging or token work, so an already cancelled call
        // does no network or authentication work.
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/FileAttributes";
        Logger.LogInformation($"Create file attribute to {CombineUri(resource)}");

        // Authentication and headers are awaited first. The query arguments, the cancellation
        // token and the retry policy are then chained onto that authenticated request.
        var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource, model), ct))
            .WithApplicationCode(applicationCode)
            .WithArgument(nameof(accessLevel), accessLevel)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();

        var result = await request.As<FileAttributeModel>();
        return result;
    }

    async Task<FileAttributeModel?> IContentManagerClientFileAttributeEndpoint.GetFileAttributeByCodeAsync(string? applicationCode, DataAccessLevel accessLevel, string fileId, string code, bool acceptNotFound, CancellationToken ct)
    {
        // An empty string is rejected the same way as null, because an empty segment would change
        // the route.
        if (string.IsNullOrEmpty(fileId)) throw new ArgumentNullException(nameof(fileId));
        if (string.IsNullOrEmpty(code)) throw new ArgumentNullException(nameof(code));
        ct.ThrowIfCancellationRequested();

        // Each id is escaped as a single path segment. For example, the file id "a/b" becomes
        // "a%2Fb", so a slash inside an id cannot change the route.
        var resource = $"{ApiVersionPrefix}/FileAttributes/OfFile/{Uri.EscapeDataString(fileId)}/byCode/{Uri.EscapeDataString(code)}";
        Logger.LogInformation($"Get file attribute by attribute code from {CombineUri(resource)}");

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithApplicationCode(applicationCode)
            .WithArgument(nameof(accessLevel), accessLevel)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();

        // acceptNotFound is passed through, and the nullable return type leaves room for a missing
        // attribute to come back as null.
        var result = await this.GetSingleResultAsync<FileAttributeModel>(request, acceptNotFound, ct);
        return result;
    }

    async Task<FileAttributeModel?> IContentManagerClientFileAttributeEndpoint.GetFileAttributeAsync(string? applicationCode, DataAccessLevel accessLevel, string id, bool acceptNotFound, CancellationToken ct)
    {
        // An empty id would resolve to the collection route, so it is rejected up front.
        if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/FileAttributes/{Uri.EscapeDataString(id)}";
        Logger.LogInformation($"Get file attribute by id from {CombineUri(resource)}");

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithApplicationCode(applicationCode)
            .WithArgument(nameof(accessLevel), accessLevel)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();

        var result = await this.GetSingleResultAsync<FileAttributeModel>(request, acceptNotFound, ct);
        return result;
    }

    async Task<CollectionResult<FileAttributeModel>> IContentManagerClientFileAttributeEndpoint.GetFileAttributesAsync(string? applicationCode, DataAccessLevel accessLevel, string fileId, PagingFilter? pagingFilter, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(fileId)) throw new ArgumentNullException(nameof(fileId));
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/FileAttributes/OfFile/{Uri.EscapeDataString(fileId)}";
        Logger.LogInformation($"Get file attributes from {CombineUri(resource)}");

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithApplicationCode(applicationCode)
            .WithArgument(nameof(accessLevel), accessLevel)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();

        // Offset and Limit are sent only as a pair, and only when a paging filter is given.
        // Otherwise the server applies its own paging.
        if (pagingFilter != null)
        {
            request = request
                .WithArgument(nameof(PagingFilter.Offset), pagingFilter.Offset)
                .WithArgument(nameof(PagingFilter.Limit), pagingFilter.Limit);
        }

        var result = await request.As<CollectionResult<FileAttributeModel>>();
        return result;
    }

    /// <summary>
    /// Returns false only when the response status is NotFound; any other status that reaches this
    /// point counts as deleted.
    /// </summary>
    async Task<bool> IContentManagerClientFileAttributeEndpoint.DeleteFileAttributeAsync(string? applicationCode, DataAccessLevel accessLevel, string id, CancellationToken ct)
    {
        // An empty id is rejected before a DELETE request is built against the collection route.
        if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/FileAttributes/{Uri.EscapeDataString(id)}";
        Logger.LogInformation($"Delete file attribute from {CombineUri(resource)}");

        var request = (await AddAuthenticationAndHeaders(Client.DeleteAsync(resource), ct))
            .WithApplicationCode(applicationCode)
            .WithArgument(nameof(accessLevel), accessLevel)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();

        // AsResponse is used instead of As<T> because the body is not needed here, only the status
        // code.
        var response = await request.AsResponse();
        return response.StatusCode != System.Net.HttpStatusCode.NotFound;
    }

    #endregion
#endif

    #region Folder attributes

    async Task<FolderAttributeModel> IContentManagerClientFolderAttributeEndpoint.UpdateFolderAttributeAsync(string? applicationCode, DataAccessLevel accessLevel, string id, FolderAttributeModelUpdate model, CancellationToken ct)
    {
        // Both the id and the model are required, and the model is sent as the PUT body.
        if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));
        if (model is null) throw new ArgumentNullException(nameof(model));
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/FolderAttributes/{Uri.EscapeDataString(id)}";
        Logger.LogInformation($"Update Folder attribute value to {CombineUri(resource)}");

        var request = (await AddAuthenticationAndHeaders(Client.PutAsync(resource, model), ct))
            .WithApplicationCode(applicationCode)
            .WithArgument(nameof(accessLevel), accessLevel)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();

        var result = await request.As<FolderAttributeModel>();
        return result;
    }

    Task<CollectionResult<FolderAttributeModelSearchResult>> IContentManagerClientFolderAttributeEndpoint.SearchFoldersAsync(DataAccessLevel accessLevel, FolderAttributeSearchFilter? searchFilter, bool includeValue, PagingFilter pagingFilter, CancellationToken ct)
    {
        // This overload fills in a null application code and forwards to the full overload, so
        // both follow the same request rules.
        return ((IContentManagerClientFolderAttributeEndpoint)this).SearchFoldersAsync(null, accessLevel, searchFilter, includeValue, pagingFilter, ct);
    }

    /// <summary>
    /// Both overloads send accessLevel and includeValue on every call, while Code, Offset and Limit
    /// are added only when their filter is non-null. nameof(searchFilter.Code) yields the plain
    /// text "Code", so the query key matches the PagingFilter keys in form.
    /// </summary>
    async Task<CollectionResult<FolderAttributeModelSearchResult>> IContentManagerClientFolderAttributeEndpoint.SearchFoldersAsync(string? applicationCode, DataAccessLevel accessLevel, FolderAttributeSearchFilter? searchFilter,
                                                                                                                        bool includeValue, PagingFilter pagingFilter, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/FolderAttributes/Search";
        Logger.LogInformation($"Get Folders with attribute from {CombineUri(resource)}");

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithApplicationCode(applicationCode)
            .WithArgument(nameof(accessLevel), accessLevel)
            .WithArgument(nameof(includeValue), includeValue)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy();

        if (searchFilter != null)
        {
            request = request
                .WithArgument(nameof(searchFilter.Code), searchFilter.Code);
        }

        // pagingFilter is declared non-nullable but is still checked. If a caller passes null, no
        // Offset or Limit arguments are sent.
        if (pagingFilter != null)
        {
            request = request
                .WithArgument(nameof(PagingFilter.Offset), pagingFilter.Offset)
                .WithArgument(nameof(PagingFilter.Limit), pagingFilter.Limit);
        }

        var result = await request.As<CollectionResult<FolderAttributeModelSearchResult>>();
        return result;
    }

    #endregion
}
