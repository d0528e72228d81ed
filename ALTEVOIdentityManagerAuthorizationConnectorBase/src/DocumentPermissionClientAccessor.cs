/*
 * Wraps an HTTP resource of document permissions behind IDocumentPermissionClientAccessor. Each
 * public operation rejects a null or empty document id, and application code in its overload, then
 * builds an escaped relative path under ApiRoutePrefix and hands it to a protected virtual Exec
 * method. Depending on ApplicationCodeAsQueryParameter, the application code goes either into that
 * path or into a query argument. Each Exec method checks cancellation, logs the URI from
 * CombineUri, authenticates the request through the injected delegate, adds the access level and
 * sends it. Get, Create and Update return the deserialized items. Delete and Check answer false on
 * 404 and true on success.
 */
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.IdentityManager.Primitives.Authorization;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;
using System;
using System.Collections.Generic;
using System.Net;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.IdentityManager.Authorization.ConnectorBase
{
    /// <summary>
    /// JSON over HTTP, resource-oriented based on <see cref="DocumentPermissionModel"/>
    /// </summary>
    public class DocumentPermissionClientAccessor : IDocumentPermissionClientAccessor
    {
        /// <summary>
        /// Route prefix of the document permission resource
        /// </summary>
        protected string ApiRoutePrefix { get; }
        /// <summary>
        /// Receives the relative resource paths built here through GetAsync, PostAsync, PutAsync or
        /// DeleteAsync; the paths are never combined with CombineUri before sending.
        /// </summary>
        protected IClient Client { get; }
        protected ILogger Logger { get; }
        /// <summary>
        /// Encapsulates the construction of a <see cref="Uri"/> object and opearations made on it
        /// </summary>
        protected Func<string, Uri> CombineUri { get; }
        /// <summary>
        /// Encapsulates the construction of a bearer authorization scheme
        /// </summary>
        protected Func<IRequest, CancellationToken, Task<IRequest>> AddAuthentication { get; }

        /// <summary>
        /// Chooses where an application code travels. With prefix "api/docs", code "A" and document
        /// "d 1", false gives the path "api/docs/A/d%201/DocumentPermissions". True gives
        /// "api/docs/d%201/DocumentPermissions" with an applicationCode query argument of "A".
        /// </summary>
        protected bool ApplicationCodeAsQueryParameter { get; }

        /// <summary>
        /// Leaves ApplicationCodeAsQueryParameter false, so every application-code overload puts
        /// the code into the URL path.
        /// </summary>
        [Obsolete("Prefer use .ctor with `applicationCodeAsQueryParameter` parameter",false)]
        public DocumentPermissionClientAccessor(string apiRoutePrefix, IClient client, ILogger logger, Func<string, Uri> combineUri, Func<IRequest, CancellationToken, Task<IRequest>> addAuthentication)
        {
            this.ApiRoutePrefix = apiRoutePrefix;
            this.Client = client;
            this.Logger = logger;
            this.CombineUri = combineUri;
            this.AddAuthentication = addAuthentication;
            this.ApplicationCodeAsQueryParameter = false;
        }
        /// <summary>
        /// Stores the dependencies as given without checking them for null, so a missing client or
        /// delegate surfaces only when an operation runs.
        /// </summary>
        public DocumentPermissionClientAccessor(string apiRoutePrefix, IClient client, ILogger logger, Func<string, Uri> combineUri, Func<IRequest, CancellationToken, Task<IRequest>> addAuthentication, bool applicationCodeAsQueryParameter)
        {
            this.ApiRoutePrefix = apiRoutePrefix;
            this.Client = client;
            this.Logger = logger;
            this.CombineUri = combineUri;
            this.AddAuthentication = addAuthentication;
            this.ApplicationCodeAsQueryParameter = applicationCodeAsQueryParameter;
        }
        /// <inheritdoc/>
        public virtual Task<IList<DocumentPermissionModel>> GetDocumentPermissionsAsync(DataAccessLevel accessLevel, string documentId, CancellationToken ct = default)
        {
            // Null and empty ids are both rejected before any request is built or logged.
            if(string.IsNullOrEmpty(documentId)) throw new ArgumentNullException(nameof(documentId));
            // EscapeDataString keeps an id containing characters such as '/' or '?' inside one
            // path segment. No application code exists here, so null is passed and no
            // applicationCode argument is ever added.
            var resource = $"{this.ApiRoutePrefix}/{ Uri.EscapeDataString(documentId) }/DocumentPermissions";
            return this.GetDocumentPermissionsExecAsync(resource, null, accessLevel, ct);
        }
        /// <inheritdoc/>
        public virtual Task<IList<DocumentPermissionModel>> GetDocumentPermissionsAsync(string applicationCode, DataAccessLevel accessLevel, string documentId, CancellationToken ct = default)
        {
            // This overload requires the code, although the Exec method treats a null or empty
            // code as absent.
            if(string.IsNullOrEmpty(applicationCode)) throw new ArgumentNullException(nameof(applicationCode));
            if(string.IsNullOrEmpty(documentId)) throw new ArgumentNullException(nameof(documentId));
            // Only the path differs between the two modes; the code itself still reaches the Exec
            // method, which adds it as a query argument when the flag is set.
            var resource =  this.ApplicationCodeAsQueryParameter ? $"{this.ApiRoutePrefix}/{ Uri.EscapeDataString(documentId) }/DocumentPermissions" : $"{this.ApiRoutePrefix}/{ Uri.EscapeDataString(applicationCode) }/{ Uri.EscapeDataString(documentId) }/DocumentPermissions";
            return this.GetDocumentPermissionsExecAsync(resource, applicationCode, accessLevel, ct);
        }
        /// <summary>
        /// Internal implementation of GetDocumentPermissionsAsync
        /// </summary>
        /// <param name="applicationCode">[Optional] Identifier for a certain tenant's backend within the current application scope</param>
        protected virtual async Task<IList<DocumentPermissionModel>> GetDocumentPermissionsExecAsync(string resource, string applicationCode, DataAccessLevel accessLevel, CancellationToken ct = default)
        {
            // Cancellation is checked before logging or authentication, so a cancelled call
            // neither logs nor invokes AddAuthentication.
            ct.ThrowIfCancellationRequested();
            // CombineUri serves only this log message; the request below uses the relative
            // resource.
            this.Logger.LogInformation($"Retrieving document permissions from {this.CombineUri(resource)}");
            // AddAuthentication receives the request before it is sent and returns the request to
            // continue building. The access level is attached as a query argument named
            // "accessLevel", and the token is bound so the HTTP call itself can be cancelled.
            var requestBuilder = (await this.AddAuthentication(this.Client.GetAsync(resource), ct)).WithArgument(nameof(accessLevel), accessLevel).WithCancellationToken(ct);
              // Both conditions are needed: with the flag off the code is already in the path, and
              // a null or empty code adds nothing.
              if(this.ApplicationCodeAsQueryParameter && !string.IsNullOrEmpty(applicationCode))
            {
                requestBuilder = requestBuilder.WithArgument("applicationCode", applicationCode);
            }
            // No ignoreHttpErrors option is set here, so an error status makes this await throw
            // instead of returning a result.
            var result = await requestBuilder.As<CollectionResult<DocumentPermissionModel>>();
            // A null body or a null Items collection becomes an empty array, so callers get a list
            // rather than null.
            return result?.Items ?? Array.Empty<DocumentPermissionModel>();
        }
        /// <inheritdoc cref="IDocumentPermissionClientAccessor.GetDocumentPermissionsAsync(DataAccessLevel,string,CancellationToken)"/>
        [Obsolete("Use *Exec method with `applicationCode` parameter",true)]
        protected virtual Task<IList<DocumentPermissionModel>> GetDocumentPermissionsAsync(string resource, DataAccessLevel accessLevel, CancellationToken ct = default)
        {
            // Forwards with a null application code, so no applicationCode argument is added even
            // when the flag is on.
            return this.GetDocumentPermissionsExecAsync(resource, null, accessLevel, ct);
        }



        /// <inheritdoc/>
        public virtual Task<IList<DocumentPermissionModel>> CreateDocumentPermissionsAsync(DataAccessLevel accessLevel, string documentId, DocumentPermissionModelSet instance, CancellationToken ct = default)
        {
            // Same validation and path as the Get overload; only the verb and the body differ
            // downstream.
            if(string.IsNullOrEmpty(documentId)) throw new ArgumentNullException(nameof(documentId));
            var resource = $"{this.ApiRoutePrefix}/{ Uri.EscapeDataString(documentId) }/DocumentPermissions";
            return this.CreateDocumentPermissionsExecAsync(resource, null, accessLevel, instance, ct);
        }
        /// <inheritdoc/>
        public virtual Task<IList<DocumentPermissionModel>> CreateDocumentPermissionsAsync(string applicationCode, DataAccessLevel accessLevel, string documentId, DocumentPermissionModelSet instance, CancellationToken ct = default)
        {
            // Both identifiers are required here; the choice of path follows the same flag rule as
            // the Get overload.
            if(string.IsNullOrEmpty(applicationCode)) throw new ArgumentNullException(nameof(applicationCode));
            if(string.IsNullOrEmpty(documentId)) throw new ArgumentNullException(nameof(documentId));
            var resource =  this.ApplicationCodeAsQueryParameter ? $"{this.ApiRoutePrefix}/{ Uri.EscapeDataString(documentId) }/DocumentPermissions" : $"{this.ApiRoutePrefix}/{ Uri.EscapeDataString(applicationCode) }/{ Uri.EscapeDataString(documentId) }/DocumentPermissions";
            return this.CreateDocumentPermissionsExecAsync(resource, applicationCode, accessLevel, instance, ct);
        }
        /// <summary>
        /// Internal implementation of CreateDocumentPermissionsAsync
        /// </summary>
        /// <param name="applicationCode">[Optional] Identifier for a certain tenant's backend within the current application scope</param>
        protected virtual async Task<IList<DocumentPermissionModel>> CreateDocumentPermissionsExecAsync(string resource, string applicationCode, DataAccessLevel accessLevel, DocumentPermissionModelSet instance, CancellationToken ct = default)
        {
            // Checked before the request body is handed to the client or the authentication
            // delegate runs.
            ct.ThrowIfCancellationRequested();
            this.Logger.LogInformation($"Creating document permissions on {this.CombineUri(resource)}");
            // The permission set is sent as the POST body, while the access level goes as a query
            // argument, not inside the body.
            var requestBuilder = (await this.AddAuthentication(this.Client.PostAsync(resource, instance), ct)).WithArgument(nameof(accessLevel), accessLevel).WithCancellationToken(ct);
              if(this.ApplicationCodeAsQueryParameter && !string.IsNullOrEmpty(applicationCode))
            {
                requestBuilder = requestBuilder.WithArgument("applicationCode", applicationCode);
            }
            // A created set is read back as a collection envelope; an error status throws here
            // just as in the Get path.
            var result = await requestBuilder.As<CollectionResult<DocumentPermissionModel>>();
            return result?.Items ?? Array.Empty<DocumentPermissionModel>();
        }
        /// <inheritdoc cref="IDocumentPermissionClientAccessor.CreateDocumentPermissionsAsync(DataAccessLevel,string,DocumentPermissionModelSet,CancellationToken)"/>
        [Obsolete("Use *Exec method with `applicationCode` parameter",true)]
        protected virtual Task<IList<DocumentPermissionModel>> CreateDocumentPermissionsAsync(string resource, DataAccessLevel accessLevel, DocumentPermissionModelSet instance, CancellationToken ct = default)
        {
            // Forwards with a null application code, so the request carries no applicationCode
            // argument.
            return this.CreateDocumentPermissionsExecAsync(resource, null, accessLevel, instance, ct);
        }



        /// <inheritdoc/>
        public virtual Task<IList<DocumentPermissionModel>> UpdateDocumentPermissionsAsync(DataAccessLevel accessLevel, string documentId, DocumentPermissionModelSet instance, CancellationToken ct = default)
        {
            if(string.IsNullOrEmpty(documentId)) throw new ArgumentNullException(nameof(documentId));
            // Update checks cancellation here as well as in its Exec method; a token cancelled
            // between the two checks still stops before logging.
            ct.ThrowIfCancellationRequested();
            var resource = $"{this.ApiRoutePrefix}/{ Uri.EscapeDataString(documentId) }/DocumentPermissions";
            return this.UpdateDocumentPermissionsExecAsync(resource, null, accessLevel, instance, ct);
        }
        /// <inheritdoc/>
        public virtual Task<IList<DocumentPermissionModel>> UpdateDocumentPermissionsAsync(string applicationCode, DataAccessLevel accessLevel, string documentId, DocumentPermissionModelSet instance, CancellationToken ct = default)
        {
            // The application code is validated before the document id, so a call missing both
            // reports applicationCode.
            if(string.IsNullOrEmpty(applicationCode)) throw new ArgumentNullException(nameof(applicationCode));
            if(string.IsNullOrEmpty(documentId)) throw new ArgumentNullException(nameof(documentId));
            // Cancellation is checked after validation, so invalid arguments throw
            // ArgumentNullException even for an already cancelled token.
            ct.ThrowIfCancellationRequested();
            var resource =  this.ApplicationCodeAsQueryParameter ? $"{this.ApiRoutePrefix}/{ Uri.EscapeDataString(documentId) }/DocumentPermissions" : $"{this.ApiRoutePrefix}/{ Uri.EscapeDataString(applicationCode) }/{ Uri.EscapeDataString(documentId) }/DocumentPermissions";
            return this.UpdateDocumentPermissionsExecAsync(resource, applicationCode, accessLevel, instance, ct);
        }
        /// <summary>
        /// Internal implementation of UpdateDocumentPermissionsAsync
        /// </summary>
        /// <param name="applicationCode">[Optional] Identifier for a certain tenant's backend within the current application scope</param>
        protected virtual async Task<IList<DocumentPermissionModel>> UpdateDocumentPermissionsExecAsync(string resource, string applicationCode, DataAccessLevel accessLevel, DocumentPermissionModelSet instance, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();
            this.Logger.LogInformation($"Updating document permissions on {this.CombineUri(resource)}");
            // PUT with the permission set as body; the response is mapped exactly like the create
            // path.
            var requestBuilder = (await this.AddAuthentication(this.Client.PutAsync(resource, instance), ct)).WithArgument(nameof(accessLevel), accessLevel).WithCancellationToken(ct);
              if(this.ApplicationCodeAsQueryParameter && !string.IsNullOrEmpty(applicationCode))
            {
                requestBuilder = requestBuilder.WithArgument("applicationCode", applicationCode);
            }
            var result = await requestBuilder.As<CollectionResult<DocumentPermissionModel>>();
            // An empty or missing response collection yields an empty array instead of null.
            return result?.Items ?? Array.Empty<DocumentPermissionModel>();
        }
        /// <inheritdoc cref="IDocumentPermissionClientAccessor.UpdateDocumentPermissionsAsync(DataAccessLevel,string,DocumentPermissionModelSet,CancellationToken)"/>
        [Obsolete("Use *Exec method with `applicationCode` parameter",true)]
        protected virtual Task<IList<DocumentPermissionModel>> UpdateDocumentPermissionsAsync(string resource, DataAccessLevel accessLevel, DocumentPermissionModelSet instance, CancellationToken ct = default)
        {
            // Forwards with a null application code, so only the path identifies the target.
            return this.UpdateDocumentPermissionsExecAsync(resource, null, accessLevel, instance, ct);
        }



        /// <inheritdoc/>
        public virtual Task<bool> DeleteDocumentPermissionsAsync(DataAccessLevel accessLevel, string documentId, CancellationToken ct = default)
        {
            // Delete returns a bool instead of a collection, so the Exec method reads the raw
            // status rather than a body.
            if(string.IsNullOrEmpty(documentId)) throw new ArgumentNullException(nameof(documentId));
            var resource = $"{this.ApiRoutePrefix}/{ Uri.EscapeDataString(documentId) }/DocumentPermissions";
            return this.DeleteDocumentPermissionsExecAsync(resource, null, accessLevel, ct);
        }
        /// <inheritdoc/>
        public virtual Task<bool> DeleteDocumentPermissionsAsync(string applicationCode, DataAccessLevel accessLevel, string documentId, CancellationToken ct = default)
        {
            // Same validation order as the other application-code overloads: application code
            // first, then document id.
            if(string.IsNullOrEmpty(applicationCode)) throw new ArgumentNullException(nameof(applicationCode));
            if(string.IsNullOrEmpty(documentId)) throw new ArgumentNullException(nameof(documentId));
            var resource =  this.ApplicationCodeAsQueryParameter ? $"{this.ApiRoutePrefix}/{ Uri.EscapeDataString(documentId) }/DocumentPermissions" : $"{this.ApiRoutePrefix}/{ Uri.EscapeDataString(applicationCode) }/{ Uri.EscapeDataString(documentId) }/DocumentPermissions";
            return this.DeleteDocumentPermissionsExecAsync(resource, applicationCode, accessLevel, ct);
        }
        /// <summary>
        /// Internal implementation of DeleteDocumentPermissionsAsync
        /// </summary>
        /// <param name="applicationCode">[Optional] Identifier for a certain tenant's backend within the current application scope</param>
        protected virtual async Task<bool> DeleteDocumentPermissionsExecAsync(string resource, string applicationCode, DataAccessLevel accessLevel, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();
            this.Logger.LogInformation($"Deleting document permissions on {this.CombineUri(resource)}");
            // ignoreHttpErrors lets an error response come back as a message rather than throw, so
            // the 404 case below can be inspected.
            var requestBuilder = (await this.AddAuthentication(this.Client.DeleteAsync(resource), ct)).WithArgument(nameof(accessLevel), accessLevel).WithOptions(ignoreHttpErrors: true).WithCancellationToken(ct);
              if(this.ApplicationCodeAsQueryParameter && !string.IsNullOrEmpty(applicationCode))
            {
                requestBuilder = requestBuilder.WithArgument("applicationCode", applicationCode);
            }
            // AsMessage yields the raw HttpResponseMessage, and any response body is never read.
            var result = await requestBuilder.AsMessage();
            // 404 means there was nothing to delete and yields false. Any other non-success
            // status, such as 403 or 500, reaches EnsureSuccessStatusCode and throws
            // HttpRequestException. A 2xx status yields true.
            switch(result.StatusCode)
            {
                case HttpStatusCode.NotFound: return false;
            }
            result.EnsureSuccessStatusCode();
            return true;
        }
        /// <inheritdoc cref="IDocumentPermissionClientAccessor.DeleteDocumentPermissionsAsync(DataAccessLevel,string,CancellationToken)"/>
        [Obsolete("Use *Exec method with `applicationCode` parameter",true)]
        protected virtual Task<bool> DeleteDocumentPermissionsAsync(string resource, DataAccessLevel accessLevel, CancellationToken ct = default)
        {
            // Forwards with a null application code to the Exec method.
            return this.DeleteDocumentPermissionsExecAsync(resource, null, accessLevel, ct);
        }



        /// <inheritdoc/>
        public virtual Task<bool> CheckDocumentPermissionsAsync(DataAccessLevel accessLevel, string documentId, Permission permission, CancellationToken ct = default)
        {
            if(string.IsNullOrEmpty(documentId)) throw new ArgumentNullException(nameof(documentId));
            // Targets the CheckPermission sub-resource beneath the document's permissions.
            var resource = $"{this.ApiRoutePrefix}/{ Uri.EscapeDataString(documentId) }/DocumentPermissions/CheckPermission";
            return this.CheckDocumentPermissionsExecAsync(resource, null, accessLevel, permission, ct);
        }
        /// <inheritdoc/>
        public virtual Task<bool> CheckDocumentPermissionsAsync(string applicationCode, DataAccessLevel accessLevel, string documentId, Permission permission, CancellationToken ct = default)
        {
            // Same validation as the other application-code overloads; the path mirrors theirs
            // with the extra CheckPermission segment.
            if(string.IsNullOrEmpty(applicationCode)) throw new ArgumentNullException(nameof(applicationCode));
            if(string.IsNullOrEmpty(documentId)) throw new ArgumentNullException(nameof(documentId));
            var resource =  this.ApplicationCodeAsQueryParameter ? $"{this.ApiRoutePrefix}/{ Uri.EscapeDataString(documentId) }/DocumentPermissions/CheckPermission" : $"{this.ApiRoutePrefix}/{ Uri.EscapeDataString(applicationCode) }/{ Uri.EscapeDataString(documentId) }/DocumentPermissions/CheckPermission";
            return this.CheckDocumentPermissionsExecAsync(resource, applicationCode, accessLevel, permission, ct);
        }
        /// <summary>
        /// Internal implementation of CheckDocumentPermissionsAsync
        /// </summary>
        /// <param name="applicationCode">[Optional] Identifier for a certain tenant's backend within the current application scope</param>
        protected virtual async Task<bool> CheckDocumentPermissionsExecAsync(string resource, string applicationCode, DataAccessLevel accessLevel, Permission permission, CancellationToken ct = default)
        {
            // Checked before logging and authentication, as in every Exec method.
            ct.ThrowIfCancellationRequested();
            this.Logger.LogInformation($"Checking document permissions on {this.CombineUri(resource)}");
            // The permission to test is a second query argument next to the access level. Errors
            // are not thrown here, so the status can be mapped below.
            var requestBuilder = (await this.AddAuthentication(this.Client.GetAsync(resource), ct)).WithArgument(nameof(accessLevel), accessLevel).WithArgument(nameof(permission), permission).WithOptions(ignoreHttpErrors: true).WithCancellationToken(ct);
              if(this.ApplicationCodeAsQueryParameter && !string.IsNullOrEmpty(applicationCode))
            {
                requestBuilder = requestBuilder.WithArgument("applicationCode", applicationCode);
            }
            // Only the status code decides the answer; any response body is ignored.
            var result = await requestBuilder.AsMessage();
            // 404 yields false, meaning the permission is not granted. A success status yields
            // true. Any other error, such as 401, 403 or 500, throws from EnsureSuccessStatusCode
            // instead of returning false.
            switch(result.StatusCode)
            {
                case HttpStatusCode.NotFound: return false;
            }
            result.EnsureSuccessStatusCode();
            return true;
        }
        /// <inheritdoc cref="IDocumentPermissionClientAccessor.CheckDocumentPermissionsAsync(DataAccessLevel,string,Permission,CancellationToken)"/>
        [Obsolete("Use *Exec method with `applicationCode` parameter",true)]
        protected virtual Task<bool> CheckDocumentPermissionsAsync(string resource, DataAccessLevel accessLevel, Permission permission, CancellationToken ct = default)
        {
            // Forwards with a null application code, so no applicationCode argument is sent.
            return this.CheckDocumentPermissionsExecAsync(resource, null, accessLevel, permission, ct);
        }

    }
}
