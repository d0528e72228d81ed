/*
 * Calls the content manager's FolderAttributes endpoints to create an attribute on a folder and to
 * read one back, either by folder id plus attribute code or by the attribute's own id. Each call
 * follows the same order: validate arguments, check cancellation, build an escaped path under
 * ApiVersionPrefix, and log it. It then adds authentication and headers and attaches the
 * application code, accessLevel, the token and the default retry policy. Creation deserializes the
 * response directly. Both reads hand the prepared request and acceptNotFound to
 * GetSingleResultAsync and return its nullable result unchanged.
 */
using ALTEVO.Connector.Connector;
using ALTEVO.Core.ApiConnector;
using ALTEVO.ContentManager.Connector.Options;
using ALTEVO.ContentManager.Contracts;
using System;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Multitenancy.Contracts;

using ALTEVO.Core.ApiConnector.Extensions;
using Microsoft.Extensions.Logging;

namespace ALTEVO.ContentManager.Connector
{
    public partial class ContentManagerClient
    {
        public async Task<FolderAttributeModel> CreateAttributeToFolderAsync(string applicationCode, DataAccessLevel accessLevel, FolderAttributeModelCreate model, CancellationToken ct = default)
        {
            // Only the model is checked here, because the create path carries no id.
            if (model == null) throw new ArgumentNullException(nameof(model));

            ct.ThrowIfCancellationRequested();
            var uri = $"{ApiVersionPrefix}/FolderAttributes";
            Logger.LogInformation($"Create Folder attribute to {CombineUri(uri)}");

            var req = await AddAuthenticationAndHeaders(Client.PostAsync(uri, model), ct);
            var request = req.WithApplicationCode(applicationCode).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct).AddDefaultRetryPolicy();
            var response = await request.As<FolderAttributeModel>();
            return response;
        }

        /// <summary>
        /// folderId and code must both be non-empty; a null or empty value throws
        /// ArgumentNullException even if the token is already cancelled.
        /// </summary>
        public async Task<FolderAttributeModel?> GetFolderAttributeAsync(string applicationCode, DataAccessLevel accessLevel, string folderId, string code, bool acceptNotFound, CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(folderId)) throw new ArgumentNullException(nameof(folderId));
            if (string.IsNullOrEmpty(code)) throw new ArgumentNullException(nameof(code));

            ct.ThrowIfCancellationRequested();
            // Each value is escaped on its own, so a code such as "x/y" stays one segment
            // ("x%2Fy") and cannot shift the byCode route.
            var uri = $"{ApiVersionPrefix}/FolderAttributes/OfFolder/{Uri.EscapeDataString(folderId)}/byCode/{Uri.EscapeDataString(code)}";
            Logger.LogInformation($"Get Folder attribute by attribute code from {CombineUri(uri)}");

            var req = await AddAuthenticationAndHeaders(Client.GetAsync(uri), ct);
            var request = req.WithApplicationCode(applicationCode).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct).AddDefaultRetryPolicy();
            // acceptNotFound is passed through untouched, so how a missing attribute is reported
            // is decided inside GetSingleResultAsync.
            var response = await this.GetSingleResultAsync<FolderAttributeModel>(request, acceptNotFound, ct);
            return response;
        }

        /// <summary>
        /// This overload addresses the attribute by its own id rather than by folder and code, and
        /// differs from the other overload only by lacking the code parameter.
        /// </summary>
        public async Task<FolderAttributeModel?> GetFolderAttributeAsync(string applicationCode, DataAccessLevel accessLevel, string id, bool acceptNotFound, CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));

            ct.ThrowIfCancellationRequested();
            var uri = $"{ApiVersionPrefix}/FolderAttributes/{Uri.EscapeDataString(id)}";
            Logger.LogInformation($"Get Folder attribute by id from {CombineUri(uri)}");

            var req = await AddAuthenticationAndHeaders(Client.GetAsync(uri), ct);
            var request = req.WithApplicationCode(applicationCode).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct).AddDefaultRetryPolicy();
            var response = await this.GetSingleResultAsync<FolderAttributeModel>(request, acceptNotFound, ct);
            return response;
        }
    }
}
