/*
 * Sends HTTP calls to the content manager API to list, search, update and delete folder
 * attributes, to copy a file and to create an access token. Each method first checks its required
 * arguments and throws if the token is already cancelled. It then builds a relative URI under
 * ApiVersionPrefix, logs the combined URI and passes the request through
 * AddAuthenticationAndHeaders. After that it adds the application code, any access-level
 * arguments, the cancellation token and the default retry policy. Responses are read as the model
 * type, except in Delete, which inspects the raw status code.
 */
namespace ALTEVO.ContentManager.Connector
{
    using ALTEVO.ContentManager.Connector.Options;
    using ALTEVO.ContentManager.Contracts;
    using ALTEVO.ContentManager.Contracts.Primitives;
    using ALTEVO.ContentManager.Contracts.Primitives.Filters;
	using ALTEVO.Connector.Connector;
	using ALTEVO.Core.ApiConnector;
	using ALTEVO.Core.ApiConnector.Extensions;
	using ALTEVO.Core.Multitenancy.Contracts;
	using ALTEVO.Core.Paging.Contracts;
	using ALTEVO.Core.Paging.Contracts.Filters;
	using Microsoft.Extensions.Logging;
	using Pathoschild.Http.Client;
	using System.Net;

	public partial class ContentManagerClient : FileUploadApiClientBase<ContentManagerClientOptions, IConnectorTokenProvider>,
		IContentManagerClient,
		IFileUploadClient,
        IContentManagerClientFileAttributeEndpoint,
        IContentManagerClientFolderAttributeEndpoint
    {
		/// <inheritdoc cref="IContentManagerClientFolderAttributeEndpoint.GetFolderAttributesOfFolderAsync"/>
	    public async Task<CollectionResult<FolderAttributeModel>> GetFolderAttributesOfFolderAsync(string applicationCode, string folderId, DataAccessLevel accessLevel = DataAccessLevel.Read, PagingFilter? pagingFilter = null, CancellationToken ct = default)
	    {
		    // An empty string is rejected as well as null, both with ArgumentNullException, so the
		    // URI never ends in a bare "OfFolder/" segment.
		    if (string.IsNullOrEmpty(folderId)) throw new ArgumentNullException(nameof(folderId));

			// Cancellation is checked before logging and authentication, so a call that is already
			// cancelled fails without sending anything.
			ct.ThrowIfCancellationRequested();

			// Escaping keeps the id inside one path segment; for example "a/b" becomes "a%2Fb"
			// instead of adding a path level.
			var relativeUri = $"{ApiVersionPrefix}/FolderAttributes/OfFolder/{Uri.EscapeDataString(folderId)}";

		    Logger.LogInformation($"Get Folder attributes from {CombineUri(relativeUri)}");

		    // AddAuthenticationAndHeaders takes the pending GET and the token and is awaited
		    // before the fluent calls, because they chain onto the request it returns.
		    var request = (await AddAuthenticationAndHeaders(Client.GetAsync(relativeUri), ct))
			    .WithApplicationCode(applicationCode)
			    .WithArgument("accessLevel", accessLevel)
			    .WithCancellationToken(ct)
                .AddDefaultRetryPolicy();

		    // Offset and Limit are sent only when a paging filter is given; with null, neither
		    // query argument appears.
		    if (pagingFilter != null)
		    {
			    // Each WithArgument result is assigned back to request, so the next call and the
			    // final As work on the extended request.
			    request = request.WithArgument("Offset", pagingFilter.Offset);
			    request = request.WithArgument("Limit", pagingFilter.Limit);
		    }

			return await request.As<CollectionResult<FolderAttributeModel>>();
	    }
        /// <inheritdoc cref="IContentManagerClientFolderAttributeEndpoint.Delete"/>
        public async Task<bool> Delete(
            string applicationCode,
            string id,
            DataAccessLevel accessLevel = DataAccessLevel.Write,
            CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));

            ct.ThrowIfCancellationRequested();

            var relativeUri = $"{ApiVersionPrefix}/FolderAttributes/{Uri.EscapeDataString(id)}";

            Logger.LogInformation($"Delete Folder attribute to {CombineUri(relativeUri)}");

            var request = (await AddAuthenticationAndHeaders(Client.DeleteAsync(relativeUri), ct))
                .WithApplicationCode(applicationCode)
                .WithArgument("accessLevel", accessLevel)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy();

            // AsMessage returns the HTTP response itself, so the status code can be checked
            // without reading a body.
            var response = await request.AsMessage();

            // 204 No Content is the only status that yields true.
            if (response.StatusCode == HttpStatusCode.NoContent) return true;

            // EnsureSuccessStatusCode throws for any non-2xx status that reaches this line, so
            // false is returned only for another success status, such as 200.
            response.EnsureSuccessStatusCode();

            return false;
        }
        /// <inheritdoc cref="IContentManagerClientFolderAttributeEndpoint.Search"/>
        public async Task<CollectionResult<FolderAttributeModelSearchResult>> Search(string applicationCode, FolderAttributeSearchFilter? searchFilter = null, bool includeValue = true,
            DataAccessLevel accessLevel = DataAccessLevel.Read, PagingFilter? pagingFilter = null,
			CancellationToken ct = default)
        {
            // Search has no required arguments, so only cancellation is checked; includeValue is
            // always sent as a query argument.
            ct.ThrowIfCancellationRequested();

            var relativeUri = $"{ApiVersionPrefix}/FolderAttributes/Search";

            Logger.LogInformation($"Get Folders with attribute from {CombineUri(relativeUri)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(relativeUri), ct))
                .WithApplicationCode(applicationCode)
                .WithArgument("accessLevel", accessLevel)
                .WithArgument("includeValue", includeValue)
				.WithCancellationToken(ct)
                .AddDefaultRetryPolicy();

            // Code is the only field of the search filter that is sent, as the "Code" query
            // argument.
            if (searchFilter != null)
            {
                request = request.WithArgument("Code", searchFilter.Code);
            }

            // Paging follows the same rule as in GetFolderAttributesOfFolderAsync: no filter means
            // no Offset or Limit.
            if (pagingFilter != null)
            {
                request = request
                    .WithArgument("Offset", pagingFilter.Offset)
                    .WithArgument("Limit", pagingFilter.Limit);
            }

			return await request.As<CollectionResult<FolderAttributeModelSearchResult>>();
		}

        /// <inheritdoc cref="IContentManagerClientFolderAttributeEndpoint.Update"/>
        public async Task<FolderAttributeModel> Update(
            string applicationCode,
            string id,
            FolderAttributeModelUpdate model,
            DataAccessLevel accessLevel = DataAccessLevel.Write,
            CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));
            // Both arguments are checked before cancellation or network work, so invalid input
            // fails at once.
            if (model == null) throw new ArgumentNullException(nameof(model));

            ct.ThrowIfCancellationRequested();

            var relativeUri = $"{ApiVersionPrefix}/FolderAttributes/{Uri.EscapeDataString(id)}";

            Logger.LogInformation($"Update Folder attribute value to {CombineUri(relativeUri)}");

            // The model is sent as the PUT body, and the response body is read as the updated
            // FolderAttributeModel.
            return await (await AddAuthenticationAndHeaders(Client.PutAsync(relativeUri, model), ct))
                .WithApplicationCode(applicationCode)
                .WithArgument("accessLevel", accessLevel)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy()
                .As<FolderAttributeModel>();
        }

        /// <inheritdoc cref="IContentManagerClientFileEndpoint.CopyAsync"/>
        public async Task<FileModel> CopyAsync(
            string applicationCode,
            string fileId,
            FileModelCopy instance,
            DataAccessLevel? accessLevel = null,
            ContentAccess? contentAccess = null,
            CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(fileId)) throw new ArgumentNullException(nameof(fileId));
            if (instance == null) throw new ArgumentNullException(nameof(instance));

            ct.ThrowIfCancellationRequested();

            // The copy is addressed under the source file's id, escaped like the other ids.
            var relativeUri = $"{ApiVersionPrefix}/Files/{Uri.EscapeDataString(fileId)}/Copy";

            Logger.LogInformation($"Copying file on {CombineUri(relativeUri)}");

            return await (await AddAuthenticationAndHeaders(Client.PostAsync(relativeUri, instance), ct))
                .WithApplicationCode(applicationCode)
                .WithDataAccessLevel(accessLevel, contentAccess)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy()
                .As<FileModel>();
        }

        /// <inheritdoc cref="IContentManagerClient.CreateAccessTokenAsync"/>
        public async Task<AccessTokenModel> CreateAccessTokenAsync(
            string applicationCode,
            AccessTokenModelCreate instance,
            CancellationToken ct = default)
        {
            // Only cancellation is checked before the request is built, and no access-level
            // argument is added for this call.
            ct.ThrowIfCancellationRequested();

            var relativeUri = $"{ApiVersionPrefix}/access-tokens";

            Logger.LogInformation($"Create Access Token on {CombineUri(relativeUri)}");

            // The instance is posted as the body, and the reply is read as the created
            // AccessTokenModel.
            return await (await AddAuthenticationAndHeaders(Client.PostAsync(relativeUri, instance), ct))
                .WithApplicationCode(applicationCode)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy()
                .As<AccessTokenModel>();
        }
    }
}
