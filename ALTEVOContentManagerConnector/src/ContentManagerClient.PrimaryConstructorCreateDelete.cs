/*
 * Sends create and delete requests for access tokens, files and folders to the content manager API
 * through the HTTP client inherited from the base class. Each method first validates its arguments
 * and checks for cancellation. It then builds a route under ApiVersionPrefix, logs the route
 * through CombineUri and awaits AddAuthenticationAndHeaders. After that it adds the application
 * code, the optional data access level, the cancellation token and the default retry policy.
 * Create methods deserialize the response body into the returned model. Delete methods read the
 * raw response message with HTTP errors ignored, so a 404 reply can be handled without an
 * exception.
 */
using ALTEVO.Connector.Connector;
using ALTEVO.ContentManager.Connector.Options;
using ALTEVO.ContentManager.Contracts;
using ALTEVO.ContentManager.Contracts.Primitives;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.Extensions;
using ALTEVO.Core.Multitenancy.Contracts;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;
using System.Net;

namespace ALTEVO.ContentManager.Connector;

/// <summary>
/// client for content manager
/// </summary>
public partial class ContentManagerClient(IClientProvider clientProvider, ILoggerFactory loggerFactory, ContentManagerClientOptions clientOptions) : FileUploadApiClientBase<ContentManagerClientOptions, IConnectorTokenProvider>(clientProvider, loggerFactory, clientOptions), IContentManagerClient, IContentManagerClientFileAttributeEndpoint, IContentManagerClientFolderAttributeEndpoint
{

    /// <inheritdoc />
    public async Task<AccessTokenModel> CreateAccessTokenAsync(string? applicationCode, AccessTokenModelCreate? instance, CancellationToken ct = default)
    {
        // The null check runs before the cancellation check, so a missing body is reported even
        // when the token is already cancelled.
        if (instance is null) throw new ArgumentNullException(nameof(instance));
        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersionPrefix}/PublicFiles/AccessToken";
        Logger.LogInformation($"Creating access-token on {CombineUri(uri)}");
        // AddAuthenticationAndHeaders is awaited first, and the remaining options are chained onto
        // the request it returns.
        var request = await Client
            .PostAsync(uri, instance)
            .AddAuthenticationAndHeaders(ct);
        // The default retry policy is added after the cancellation token, so retries are chained
        // onto a request that already carries that token.
        return await request
            .WithApplicationCode(applicationCode)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy()
            .As<AccessTokenModel>();
    }

    /// <inheritdoc />
    public async Task<AccessTokenModel> CreateAccessTokenPermanentAsync(string? applicationCode, AccessTokenPermanentModelCreate? instance, CancellationToken ct = default)
    {
        if (instance is null) throw new ArgumentNullException(nameof(instance));
        ct.ThrowIfCancellationRequested();

        // This differs from CreateAccessTokenAsync only in the /Permanent route and the body type,
        // and it returns the same AccessTokenModel.
        var uri = $"{ApiVersionPrefix}/PublicFiles/AccessToken/Permanent";
        Logger.LogInformation($"Creating access-token on {CombineUri(uri)}");
        var request = await Client
            .PostAsync(uri, instance)
            .AddAuthenticationAndHeaders(ct);
        return await request
            .WithApplicationCode(applicationCode)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy()
            .As<AccessTokenModel>();
    }

    /// <inheritdoc />
    public async Task<FileModel> CreateFileAsync(string? applicationCode, FileModelCreate instance, DataAccessLevel? accessLevel, ContentAccess? contentAccess, string uploadId, CancellationToken ct = default)
    {
        if (instance is null) throw new ArgumentNullException(nameof(instance));
        // An empty uploadId is rejected too, and it raises ArgumentNullException rather than
        // ArgumentException.
        if (string.IsNullOrEmpty(uploadId)) throw new ArgumentNullException(nameof(uploadId));
        ct.ThrowIfCancellationRequested();

        // Escaping keeps the id as one path segment, so an id such as "a/b" is sent as "a%2Fb".
        var uri = $"{ApiVersionPrefix}/Files/{Uri.EscapeDataString(uploadId)}";
        Logger.LogInformation($"Creating file on {CombineUri(uri)}");
        var request = await Client
            .PostAsync(uri, instance)
            .AddAuthenticationAndHeaders(ct);
        // WithDataAccessLevel receives the access level and the content access, and both may be
        // null.
        return await request
            .WithApplicationCode(applicationCode)
            .WithDataAccessLevel(accessLevel, contentAccess)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy()
            .As<FileModel>();
    }

    /// <inheritdoc />
    public async Task<FolderModel> CreateFolderAsync(string? applicationCode, FolderModelCreate instance, DataAccessLevel? accessLevel, ContentAccess? contentAccess, CancellationToken ct = default)
    {
        if (instance is null) throw new ArgumentNullException(nameof(instance));
        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersionPrefix}/Folders";
        Logger.LogInformation($"Creating folder on {CombineUri(uri)}");
        var request = await Client
            .PostAsync(uri, instance)
            .AddAuthenticationAndHeaders(ct);
        return await request
            .WithApplicationCode(applicationCode)
            .WithDataAccessLevel(accessLevel, contentAccess)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy()
            .As<FolderModel>();
    }

    /// <inheritdoc />
    public async Task DeleteAccessTokenAsync(string? applicationCode, string token, CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(token)) throw new ArgumentNullException(nameof(token));
        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersionPrefix}/PublicFiles/AccessToken/{Uri.EscapeDataString(token)}";
        // The logged URI is the base access-token route without the token segment.
        Logger.LogInformation($"Deleting access-token on {CombineUri($"{ApiVersionPrefix}/PublicFiles/AccessToken")}");
        var request = await Client
            .DeleteAsync(uri)
            .AddAuthenticationAndHeaders(ct);
        // With ignoreHttpErrors set, an error status comes back as a response message instead of
        // throwing, so the status code can be inspected below.
        var response = await (request
            .WithApplicationCode(applicationCode)
            .WithOptions(ignoreHttpErrors: true)
            .WithCancellationToken(ct))
            .AddDefaultRetryPolicy()
            .AsMessage();
        // A 404 reply is accepted as a completed delete and returns silently; any other
        // non-success status throws HttpRequestException.
        if (response.StatusCode == HttpStatusCode.NotFound)
            return;
        response.EnsureSuccessStatusCode();
    }

    /// <inheritdoc />
    public async Task<bool> DeleteFileAsync(string? applicationCode, DataAccessLevel? accessLevel, ContentAccess? contentAccess, string fileId, CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(fileId)) throw new ArgumentNullException(nameof(fileId));
        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersionPrefix}/Files/{Uri.EscapeDataString(fileId)}";
        Logger.LogInformation($"Deleting file on {CombineUri(uri)}");
        var request = await Client
            .DeleteAsync(uri)
            .AddAuthenticationAndHeaders(ct);
        var response = await (request
            .WithApplicationCode(applicationCode)
            .WithDataAccessLevel(accessLevel, contentAccess)
            .WithOptions(ignoreHttpErrors: true)
            .WithCancellationToken(ct))
            .AddDefaultRetryPolicy()
            .AsMessage();
        // A missing file returns false instead of throwing, a success status returns true, and any
        // other error status throws HttpRequestException.
        if (response.StatusCode == HttpStatusCode.NotFound)
            return false;
        response.EnsureSuccessStatusCode();
        return true;
    }
}
