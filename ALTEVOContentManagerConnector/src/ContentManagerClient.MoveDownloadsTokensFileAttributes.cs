/*
 * Part of the content manager client that makes the HTTP calls to move files, download file
 * content (by id or path, public or shared), create and delete access tokens, and create or read
 * file attributes. Most methods follow the same steps: check the arguments, stop if cancellation
 * was already requested, build a resource under ApiVersionPrefix with escaped segments, log the
 * target, attach authentication and headers, then add the application code, access level,
 * cancellation and the default retry policy. Short overloads fill in null or false defaults and
 * forward to the fullest overload. Download methods give the caller the live response content
 * inside a FileContentResult.
 */
using System;
using System.Net;
using System.Net.Http;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Connector.Connector;
using ALTEVO.Core.ApiConnector;
using ALTEVO.ContentManager.Connector.Options;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.ContentManager.Contracts;
using ALTEVO.ContentManager.Contracts.Primitives;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;
using System.Diagnostics.CodeAnalysis;
using ALTEVO.Core.ApiConnector.Extensions;

namespace ALTEVO.ContentManager.Connector
{
    public partial class ContentManagerClient : FileUploadApiClientBase<ContentManagerClientOptions, IConnectorTokenProvider>, IContentManagerClient, IFileUploadClient, IContentManagerClientFileAttributeEndpoint, IContentManagerClientFolderAttributeEndpoint
    {
        /// <summary>
        /// Forwards with no application code and no content access, so only the data access level
        /// is applied to the request.
        /// </summary>
        public Task<FileModel> MoveFileAsync(DataAccessLevel accessLevel, string fileId, FileModelMove instance, CancellationToken ct = default)
        {
            return MoveFileAsync(null, accessLevel, null, fileId, instance, ct);
        }

        /// <summary>
        /// Shared by the move overloads: applicationCode and contentAccess may be null. It posts
        /// the move instructions as the request body and turns the reply into the moved file's
        /// model.
        /// </summary>
        private async Task<FileModel> MoveFileAsync(string applicationCode, DataAccessLevel? accessLevel, ContentAccess? contentAccess, string fileId, FileModelMove instance, CancellationToken ct = default)
        {
            // Both guards run before the cancellation check and any network work, so bad arguments
            // fail at once with ArgumentNullException; an empty fileId is rejected as well as a
            // null one.
            if (string.IsNullOrEmpty(fileId)) throw new ArgumentNullException(nameof(fileId));
            if (instance == null) throw new ArgumentNullException(nameof(instance));

            // Throws OperationCanceledException if the token is already cancelled, before any
            // request is built or logged.
            ct.ThrowIfCancellationRequested();

            // EscapeDataString keeps the id as one path segment: an id of "a/b c" becomes
            // "a%2Fb%20c", giving {prefix}/Files/a%2Fb%20c/Move rather than extra segments.
            var resource = ApiVersionPrefix + "/Files/" + Uri.EscapeDataString(fileId) + "/Move";
            Logger.LogInformation($"Moving file on {CombineUri(resource)}");

            // AddAuthenticationAndHeaders returns a task, so it is awaited before the rest of the
            // calls chain onto the request it produces. The chain only configures the request;
            // nothing is sent until As or AsMessage is awaited.
            IRequest request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource, instance), ct))
                .WithApplicationCode(applicationCode)
                .WithDataAccessLevel(accessLevel, contentAccess)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy();

            // Awaiting As<FileModel> sends the request and reads the response body into the
            // returned model.
            var result = await request.As<FileModel>();
            return result;
        }

        /// <summary>
        /// Uses the caller's application code and passes no content access.
        /// </summary>
        public Task<IFileContentResult> FileDownloadAsync(string applicationCode, DataAccessLevel accessLevel, string fileId, CancellationToken ct = default)
        {
            return FileDownloadAsync(applicationCode, accessLevel, null, fileId, ct);
        }

        /// <summary>
        /// Leaves out both the application code and content access. The suppression covers the
        /// returned result, whose content the caller takes over.
        /// </summary>
        [SuppressMessage("Reliability", "CA2000:Dispose objects before losing scope", Justification = "Instance held by callingperson.")]
        // ReSharper disable once CognitiveComplexity
        public Task<IFileContentResult> FileDownloadAsync(DataAccessLevel accessLevel, string fileId, CancellationToken ct = default)
        {
            return FileDownloadAsync(null, accessLevel, null, fileId, ct);
        }
        
        /// <summary>
        /// Common download path for the id-based overloads. It reads the raw response instead of
        /// deserializing it, and wraps the content and ETag in a FileContentResult without
        /// disposing the response, so the caller holds the content and must release it.
        /// </summary>
        [SuppressMessage("Reliability", "CA2000:Dispose objects before losing scope", Justification = "Instance held by callingperson.")]
        // ReSharper disable once CognitiveComplexity
        private async Task<IFileContentResult> FileDownloadAsync(string applicationCode, DataAccessLevel? accessLevel, ContentAccess? contentAccess, string fileId, CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(fileId)) throw new ArgumentNullException(nameof(fileId));

            ct.ThrowIfCancellationRequested();

            // Without the /Move suffix, this targets the file resource itself.
            var resource = ApiVersionPrefix + "/Files/" + Uri.EscapeDataString(fileId);
            Logger.LogInformation($"Retrieving file-content from {CombineUri(resource)}");

            IRequest request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithApplicationCode(applicationCode)
                .WithDataAccessLevel(accessLevel, contentAccess)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy();

            // AsMessage returns the raw HttpResponseMessage, so the body is passed on as
            // HttpContent instead of being turned into a model. The ETag header goes along with
            // it.
            HttpResponseMessage response = await request.AsMessage();
            return new FileContentResult(response.Content, response.Headers.ETag);
        }
        
        /// <summary>
        /// Path-based download that keeps the caller's application code and passes no content
        /// access.
        /// </summary>
        public Task<IFileContentResult> FileDownloadByPathAsync(string applicationCode, DataAccessLevel accessLevel, string path, CancellationToken ct = default)
        {
            return FileDownloadByPathAsync(applicationCode, accessLevel, null, path, ct);
        }

        /// <summary>
        /// Leaves out both the application code and content access. The suppression covers the
        /// returned result, whose content the caller takes over.
        /// </summary>
        [SuppressMessage("Reliability", "CA2000:Dispose objects before losing scope", Justification = "Instance held by callingperson.")]
        // ReSharper disable once CognitiveComplexity
        public Task<IFileContentResult> FileDownloadByPathAsync(DataAccessLevel accessLevel, string path, CancellationToken ct = default)
        {
            return FileDownloadByPathAsync(null, accessLevel, null, path, ct);
        }

        /// <summary>
        /// Same flow as the id-based download, but it finds the file by its path instead of its id.
        /// </summary>
        [SuppressMessage("Reliability", "CA2000:Dispose objects before losing scope", Justification = "Instance held by callingperson.")]
        // ReSharper disable once CognitiveComplexity
        private async Task<IFileContentResult> FileDownloadByPathAsync(string applicationCode, DataAccessLevel? accessLevel, ContentAccess? contentAccess, string path, CancellationToken ct = default)
        {
            // Only null or empty paths are rejected here; any other string is escaped and sent.
            if (string.IsNullOrEmpty(path)) throw new ArgumentNullException(nameof(path));

            ct.ThrowIfCancellationRequested();

            // The whole path is escaped as one value: "docs/report.pdf" becomes
            // "docs%2Freport.pdf", so the server gets it as a single segment after /Files/Path/.
            var resource = ApiVersionPrefix + "/Files/Path/" + Uri.EscapeDataString(path);
            Logger.LogInformation($"Retrieving file-content from {CombineUri(resource)}");

            IRequest request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithApplicationCode(applicationCode)
                .WithDataAccessLevel(accessLevel, contentAccess)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy();

            HttpResponseMessage response = await request.AsMessage();
            // As with the id-based download, the caller owns the returned content.
            return new FileContentResult(response.Content, response.Headers.ETag);
        }

        /// <summary>
        /// Forwards with a null application code.
        /// </summary>
        public Task<AccessTokenModel> CreateAccessTokenAsync(AccessTokenModelCreate instance, CancellationToken ct = default)
        {
            return CreateAccessTokenAsync(null, instance, ct);
        }

        /// <summary>
        /// Token creation sends only the optional application code and no data access level. The
        /// create model is posted as the body.
        /// </summary>
        public async Task<AccessTokenModel> CreateAccessTokenAsync(string applicationCode, AccessTokenModelCreate instance, CancellationToken ct = default)
        {
            if (instance == null) throw new ArgumentNullException(nameof(instance));

            ct.ThrowIfCancellationRequested();

            // Creates a token under the PublicFiles resource; the public download methods below
            // accept a token as their token argument.
            var resource = ApiVersionPrefix + "/PublicFiles/AccessToken";
            Logger.LogInformation($"Creating access-token on {CombineUri(resource)}");

            IRequest request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource, instance), ct))
                .WithApplicationCode(applicationCode)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy();

            var result = await request.As<AccessTokenModel>();
            return result;
        }

        /// <summary>
        /// Forwards with a null application code.
        /// </summary>
        public Task<AccessTokenModel> CreateAccessTokenPermanentAsync(AccessTokenPermanentModelCreate instance, CancellationToken ct = default)
        {
            return CreateAccessTokenPermanentAsync(null, instance, ct);
        }

        /// <summary>
        /// Same flow as the other token creation, but it targets the /Permanent resource with its
        /// own create model; both return an AccessTokenModel.
        /// </summary>
        public async Task<AccessTokenModel> CreateAccessTokenPermanentAsync(string applicationCode, AccessTokenPermanentModelCreate instance, CancellationToken ct = default)
        {
            if (instance == null) throw new ArgumentNullException(nameof(instance));

            ct.ThrowIfCancellationRequested();

            var resource = ApiVersionPrefix + "/PublicFiles/AccessToken/Permanent";
            Logger.LogInformation($"Creating access-token on {CombineUri(resource)}");

            IRequest request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource, instance), ct))
                .WithApplicationCode(applicationCode)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy();

            var result = await request.As<AccessTokenModel>();
            return result;
        }

        /// <summary>
        /// Forwards with a null application code.
        /// </summary>
        public Task DeleteAccessTokenAsync(string token, CancellationToken ct = default)
        {
            return DeleteAccessTokenAsync(null, token, ct);
        }

        public async Task DeleteAccessTokenAsync(string applicationCode, string token, CancellationToken ct = default)
        {
            // The token is required, because it forms the last segment of the resource that is
            // deleted.
            if (string.IsNullOrEmpty(token)) throw new ArgumentNullException(nameof(token));

            ct.ThrowIfCancellationRequested();

            var resource = ApiVersionPrefix + "/PublicFiles/AccessToken/" + Uri.EscapeDataString(token);
            Logger.LogInformation($"Deleting access-token on {CombineUri(resource)}");

            // The flag passed to WithOptions lets an error status come back as a message instead
            // of failing while the request is awaited, so the status checks below can run.
            IRequest request = (await AddAuthenticationAndHeaders(Client.DeleteAsync(resource), ct))
                .WithApplicationCode(applicationCode)
                .WithOptions(true)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy();

            var result = await request.AsMessage();
            // A 404 for the token returns quietly, so deleting a token that does not exist does
            // not throw.
            if (result.StatusCode == HttpStatusCode.NotFound)
            {
                return;
            }
                
            // Any other failure status is raised here as HttpRequestException; success statuses
            // pass through.
            result.EnsureSuccessStatusCode();
        }

        /// <summary>
        /// Forwards with a null application code.
        /// </summary>
        [SuppressMessage("Reliability", "CA2000:Dispose objects before losing scope", Justification = "Instance held by caller.")]
        // ReSharper disable once CognitiveComplexity
        public Task<IFileContentResult> PublicFileDownloadAsync(string token, string fileId, CancellationToken ct = default)
        {
            return PublicFileDownloadAsync(null, token, fileId, ct);
        }

        /// <summary>
        /// Anonymous download. Unlike the other downloads, the request skips
        /// AddAuthenticationAndHeaders and the data access level, and the access token, if there is
        /// one, goes as the token query argument.
        /// </summary>
        [SuppressMessage("Reliability", "CA2000:Dispose objects before losing scope", Justification = "Instance held by caller.")]
        // ReSharper disable once CognitiveComplexity
        public async Task<IFileContentResult> PublicFileDownloadAsync(string applicationCode, string token, string fileId, CancellationToken ct = default)
        {
            // Only fileId is required; a null or empty token is allowed and just leaves the
            // argument out.
            if (string.IsNullOrEmpty(fileId)) throw new ArgumentNullException(nameof(fileId));

            ct.ThrowIfCancellationRequested();

            var resource = ApiVersionPrefix + "/PublicFiles/" + Uri.EscapeDataString(fileId);
            Logger.LogInformation($"Retrieving public file-content from {CombineUri(resource)}");

            // Not awaited, because no authentication step returns a task here; the request is
            // built directly from the client.
            IRequest request = Client.GetAsync(resource)
                .WithApplicationCode(applicationCode)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy();

            // A token "abc" gives ...?token=abc; with no token, the request goes out without the
            // argument.
            if (!string.IsNullOrEmpty(token))
            {
                request = request.WithArgument("token", token);
            }

            HttpResponseMessage response = await request.AsMessage();
            return new FileContentResult(response.Content, response.Headers.ETag);
        }

        /// <summary>
        /// Forwards with a null application code.
        /// </summary>
        [SuppressMessage("Reliability", "CA2000:Dispose objects before losing scope", Justification = "Instance held by caller.")]
        // ReSharper disable once CognitiveComplexity
        public Task<IFileContentResult> PublicFileDownloadByPathAsync(string token, string path, CancellationToken ct = default)
        {
            return PublicFileDownloadByPathAsync(null, token, path, ct);
        }

        /// <summary>
        /// Path-based version of the anonymous download: the same unauthenticated request with an
        /// optional token argument.
        /// </summary>
        [SuppressMessage("Reliability", "CA2000:Dispose objects before losing scope", Justification = "Instance held by caller.")]
        // ReSharper disable once CognitiveComplexity
        public async Task<IFileContentResult> PublicFileDownloadByPathAsync(string applicationCode, string token, string path, CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(path)) throw new ArgumentNullException(nameof(path));

            ct.ThrowIfCancellationRequested();

            // The path is escaped whole, as in the authenticated path download, but under
            // /PublicFiles/Path/.
            var resource = ApiVersionPrefix + "/PublicFiles/Path/" + Uri.EscapeDataString(path);
            Logger.LogInformation($"Retrieving public file-content from {CombineUri(resource)}");

            IRequest request = Client.GetAsync(resource)
                .WithApplicationCode(applicationCode)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy();

            if (!string.IsNullOrEmpty(token))
            {
                request = request.WithArgument("token", token);
            }

            HttpResponseMessage response = await request.AsMessage();
            return new FileContentResult(response.Content, response.Headers.ETag);
        }

        /// <summary>
        /// Authenticated download from the shared-files resource. It takes no application code and
        /// passes only the access level, with no content access.
        /// </summary>
        [SuppressMessage("Reliability", "CA2000:Dispose objects before losing scope", Justification = "Instance held by caller.")]
        // ReSharper disable once CognitiveComplexity
        public async Task<IFileContentResult> SharedFileDownloadAsync(DataAccessLevel accessLevel, string fileId, CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(fileId)) throw new ArgumentNullException(nameof(fileId));

            ct.ThrowIfCancellationRequested();

            var resource = ApiVersionPrefix + "/SharedFiles/" + Uri.EscapeDataString(fileId);
            Logger.LogInformation($"Retrieving shared file-content from {CombineUri(resource)}");

            IRequest request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithDataAccessLevel(accessLevel)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy();

            HttpResponseMessage response = await request.AsMessage();
            return new FileContentResult(response.Content, response.Headers.ETag);
        }

        /// <summary>
        /// Explicit interface implementations can only be reached through the interface, so
        /// forwarding between overloads casts this to it.
        /// </summary>
        Task<FileAttributeModel> IContentManagerClientFileAttributeEndpoint.CreateFileAttributeAsync(DataAccessLevel accessLevel, FileAttributeModelCreate model, CancellationToken ct)
        {
            return ((IContentManagerClientFileAttributeEndpoint)this).CreateFileAttributeAsync(null, accessLevel, model, ct);
        }

        /// <summary>
        /// Creates an attribute by posting the model. The access level goes as the accessLevel
        /// query argument instead of through WithDataAccessLevel as in the file calls.
        /// </summary>
        async Task<FileAttributeModel> IContentManagerClientFileAttributeEndpoint.CreateFileAttributeAsync(string applicationCode, DataAccessLevel accessLevel, FileAttributeModelCreate model, CancellationToken ct)
        {
            if (model == null) throw new ArgumentNullException(nameof(model));

            ct.ThrowIfCancellationRequested();

            var resource = ApiVersionPrefix + "/FileAttributes";
            Logger.LogInformation($"Create file attribute to {CombineUri(resource)}");

            IRequest request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource, model), ct))
                .WithApplicationCode(applicationCode)
                .WithArgument("accessLevel", accessLevel)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy();

            var result = await request.As<FileAttributeModel>();
            return result;
        }

        /// <summary>
        /// Forwards with no application code and acceptNotFound set to false.
        /// </summary>
        Task<FileAttributeModel> IContentManagerClientFileAttributeEndpoint.GetFileAttributeByCodeAsync(DataAccessLevel accessLevel, string fileId, string code, CancellationToken ct)
        {
            return ((IContentManagerClientFileAttributeEndpoint)this).GetFileAttributeByCodeAsync(null, accessLevel, fileId, code, false, ct);
        }

        /// <summary>
        /// Forwards with no application code and keeps the caller's acceptNotFound.
        /// </summary>
        Task<FileAttributeModel> IContentManagerClientFileAttributeEndpoint.GetFileAttributeByCodeAsync(DataAccessLevel accessLevel, string fileId, string code, bool acceptNotFound, CancellationToken ct)
        {
            return ((IContentManagerClientFileAttributeEndpoint)this).GetFileAttributeByCodeAsync(null, accessLevel, fileId, code, acceptNotFound, ct);
        }

        /// <summary>
        /// Keeps the application code and sets acceptNotFound to false.
        /// </summary>
        Task<FileAttributeModel> IContentManagerClientFileAttributeEndpoint.GetFileAttributeByCodeAsync(string applicationCode, DataAccessLevel accessLevel, string fileId, string code, CancellationToken ct)
        {
            return ((IContentManagerClientFileAttributeEndpoint)this).GetFileAttributeByCodeAsync(applicationCode, accessLevel, fileId, code, false, ct);
        }

        /// <summary>
        /// Full lookup of one attribute of a file by its code; the other
        /// GetFileAttributeByCodeAsync overloads end up here.
        /// </summary>
        async Task<FileAttributeModel> IContentManagerClientFileAttributeEndpoint.GetFileAttributeByCodeAsync(string applicationCode, DataAccessLevel accessLevel, string fileId, string code, bool acceptNotFound, CancellationToken ct)
        {
            if (string.IsNullOrEmpty(fileId)) throw new ArgumentNullException(nameof(fileId));
            if (string.IsNullOrEmpty(code)) throw new ArgumentNullException(nameof(code));

            ct.ThrowIfCancellationRequested();

            // Both values are escaped separately: fileId "f1" and code "color" give
            // {prefix}/FileAttributes/OfFile/f1/byCode/color.
            var resource = $"{ApiVersionPrefix}/FileAttributes/OfFile/{Uri.EscapeDataString(fileId)}/byCode/{Uri.EscapeDataString(code)}";
            Logger.LogInformation($"Get file attribute by attribute code from {CombineUri(resource)}");

            IRequest request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithApplicationCode(applicationCode)
                .WithArgument("accessLevel", accessLevel)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy();

            // Instead of awaiting the request directly, it goes through GetSingleResultAsync along
            // with acceptNotFound, so the caller's choice decides how a missing attribute is
            // handled.
            var result = await GetSingleResultAsync<FileAttributeModel>(request, acceptNotFound, ct);
            return result;
        }

        /// <summary>
        /// Forwards with no application code and acceptNotFound set to false.
        /// </summary>
        Task<FileAttributeModel> IContentManagerClientFileAttributeEndpoint.GetFileAttributeByIdAsync(DataAccessLevel accessLevel, string id, CancellationToken ct)
        {
            return ((IContentManagerClientFileAttributeEndpoint)this).GetFileAttributeByIdAsync(null, accessLevel, id, false, ct);
        }

        /// <summary>
        /// Forwards with no application code and keeps the caller's acceptNotFound.
        /// </summary>
        Task<FileAttributeModel> IContentManagerClientFileAttributeEndpoint.GetFileAttributeByIdAsync(DataAccessLevel accessLevel, string id, bool acceptNotFound, CancellationToken ct)
        {
            return ((IContentManagerClientFileAttributeEndpoint)this).GetFileAttributeByIdAsync(null, accessLevel, id, acceptNotFound, ct);
        }

        /// <summary>
        /// Keeps the application code and sets acceptNotFound to false.
        /// </summary>
        Task<FileAttributeModel> IContentManagerClientFileAttributeEndpoint.GetFileAttributeByIdAsync(string applicationCode, DataAccessLevel accessLevel, string id, CancellationToken ct)
        {
            return ((IContentManagerClientFileAttributeEndpoint)this).GetFileAttributeByIdAsync(applicationCode, accessLevel, id, false, ct);
        }
    }
}
