/*
 * Sends authenticated HTTP calls to the content-manager API to delete folders, download file
 * content by id or by path, read file metadata, and list file summaries. Each method runs the same
 * steps: reject a missing key argument, check for cancellation, build a versioned path with the
 * key escaped, log it, and then await AddAuthenticationAndHeaders. The resulting request then gets
 * the application code, the access level, the cancellation token and the default retry policy
 * chained onto it. Results are read either as the raw response message or through the shared
 * GetSingleResultAsync and GetResultAsync helpers.
 */
using ALTEVO.ContentManager.Contracts;
using ALTEVO.ContentManager.Contracts.Primitives;
using ALTEVO.ContentManager.Connector.Options;
using ALTEVO.Connector.Connector.Helpers;
using ALTEVO.Connector.Connector;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Multitenancy.Contracts;
using Microsoft.Extensions.Logging;
using MediaTypeHeaderValue = System.Net.Http.Headers.MediaTypeHeaderValue;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using System.Net.Http;
using System.Net;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.ApiConnector.Extensions;

namespace ALTEVO.ContentManager.Connector
{
	public partial class ContentManagerClient : FileUploadApiClientBase<ContentManagerClientOptions, IConnectorTokenProvider>, IContentManagerClient, IFileUploadClient, IContentManagerClientFileAttributeEndpoint, IContentManagerClientFolderAttributeEndpoint
	{
		#region [Public Methods]

		#region [UTIL Methods]

		/// <summary>
		/// Returns false when the service answers 404 and true for any success status; any other
		/// error status throws from EnsureSuccessStatusCode. folderId is nullable in the signature,
		/// but a null or empty value throws ArgumentNullException.
		/// </summary>
		public async Task<bool> DeleteFolderAsync(string applicationCode, string? folderId, DataAccessLevel? accessLevel, ContentAccess? contentAccess, bool includeSubFoldersAndFiles, CancellationToken ct)
		{
			if (string.IsNullOrEmpty(folderId))
				throw new ArgumentNullException(nameof(folderId));

			ct.ThrowIfCancellationRequested();

			// EscapeDataString also encodes '/', so an id such as "a/b" becomes "a%2Fb" and stays
			// a single path segment.
			var path = $"{this.ApiVersionPrefix}/Folders/{Uri.EscapeDataString(folderId)}";
			this.Logger.LogInformation($"Deleting folder on {this.CombineUri(path)}");
			var request = (await this.AddAuthenticationAndHeaders(this.Client.DeleteAsync(path), ct))
				.WithApplicationCode(applicationCode)
				.WithDataAccessLevel(accessLevel, contentAccess)
				.WithArgument("includeSubFoldersAndFiles", includeSubFoldersAndFiles)
				.WithOptions(ignoreHttpErrors: true)
				.WithCancellationToken(ct)
				.AddDefaultRetryPolicy();

			// The request was built with ignoreHttpErrors, so an error status comes back here as a
			// message instead of throwing. That is what lets a 404 be mapped to false below.
			var response = await request.AsMessage();

			if (response.StatusCode == HttpStatusCode.NotFound)
				return false;

			response.EnsureSuccessStatusCode();
			return true;
		}

		#endregion

		#region [FILE Methods]

		/// <summary>
		/// The response content is passed to FileContentResult unread, together with the ETag
		/// header, which is null when the server sends none.
		/// </summary>
		public async Task<IFileContentResult> DownloadAttachmentFromFileIdAsync(string applicationCode, string fileId, DataAccessLevel? accessLevel, ContentAccess? contentAccess, CancellationToken ct)
		{
			if (string.IsNullOrEmpty(fileId))
				throw new ArgumentNullException(nameof(fileId));

			ct.ThrowIfCancellationRequested();

			var path = $"{this.ApiVersionPrefix}/Files/{Uri.EscapeDataString(fileId)}";
			this.Logger.LogInformation($"Retrieving file-content from {this.CombineUri(path)}");
			var request = (await this.AddAuthenticationAndHeaders(Client.GetAsync(path), ct))
				.WithApplicationCode(applicationCode)
				.WithDataAccessLevel(accessLevel, contentAccess)
				.WithCancellationToken(ct)
				.AddDefaultRetryPolicy();

			var response = await request.AsMessage();
			return new FileContentResult(response.Content, response.Headers.ETag);
		}

		public async Task<IFileContentResult> DownloadAttachmentFromPathAsync(string applicationCode, string path, DataAccessLevel? accessLevel, ContentAccess? contentAccess, CancellationToken ct)
		{
			if (string.IsNullOrEmpty(path))
				throw new ArgumentNullException(nameof(path));

			ct.ThrowIfCancellationRequested();

			// The whole path is escaped as one value, so "docs/a.pdf" becomes "docs%2Fa.pdf" after
			// the /Files/Path/ prefix.
			var urlPath = $"{this.ApiVersionPrefix}/Files/Path/{Uri.EscapeDataString(path)}";
			this.Logger.LogInformation($"Retrieving file-content from {this.CombineUri(urlPath)}");
			var request = (await this.AddAuthenticationAndHeaders(Client.GetAsync(urlPath), ct))
				.WithApplicationCode(applicationCode)
				.WithDataAccessLevel(accessLevel, contentAccess)
				.WithCancellationToken(ct)
				.AddDefaultRetryPolicy();

			var response = await request.AsMessage();
			return new FileContentResult(response.Content, response.Headers.ETag);
		}

		/// <summary>
		/// Reads metadata from the /Info endpoint and not the content. acceptNotFound is passed
		/// unchanged to GetSingleResultAsync, and the nullable return type leaves room for a null
		/// result.
		/// </summary>
		public async Task<FileModel?> GetFileAsync(string applicationCode, string fileId, BaseEntityFilter baseEntityFilter, DataAccessLevel? accessLevel, ContentAccess? contentAccess, bool acceptNotFound, CancellationToken ct)
		{
			if (string.IsNullOrEmpty(fileId))
				throw new ArgumentNullException(nameof(fileId));

			ct.ThrowIfCancellationRequested();

			var path = $"{this.ApiVersionPrefix}/Files/{Uri.EscapeDataString(fileId)}/Info";
			this.Logger.LogInformation($"Retrieving file from {this.CombineUri(path)}");
			var request = (await this.AddAuthenticationAndHeaders(Client.GetAsync(path), ct))
				.WithApplicationCode(applicationCode)
				.WithDataAccessLevel(accessLevel, contentAccess)
				.WithBaseEntityFilter(baseEntityFilter)
				.WithCancellationToken(ct)
				.AddDefaultRetryPolicy();

			var fileModel = await this.GetSingleResultAsync<FileModel>(request, acceptNotFound, ct);
			return fileModel;
		}

		/// <summary>
		/// Unlike GetFileAsync, no BaseEntityFilter is applied, so only the application code and
		/// access level narrow the lookup.
		/// </summary>
		public async Task<FileModel?> GetFileByPathAsync(string applicationCode, string path, DataAccessLevel? accessLevel, ContentAccess? contentAccess, bool acceptNotFound, CancellationToken ct)
		{
			if (string.IsNullOrEmpty(path))
				throw new ArgumentNullException(nameof(path));

			ct.ThrowIfCancellationRequested();

			var urlPath = $"{this.ApiVersionPrefix}/Files/Info/Path/{Uri.EscapeDataString(path)}";
			this.Logger.LogInformation($"Retrieving file from {this.CombineUri(urlPath)}");
			var request = (await this.AddAuthenticationAndHeaders(Client.GetAsync(urlPath), ct))
				.WithApplicationCode(applicationCode)
				.WithDataAccessLevel(accessLevel, contentAccess)
				.WithCancellationToken(ct)
				.AddDefaultRetryPolicy();

			var fileModel = await this.GetSingleResultAsync<FileModel>(request, acceptNotFound, ct);
			return fileModel;
		}

		#endregion

		#region [FolderPath Methods]

		/// <summary>
		/// No argument is required here, so there is no guard. An empty folderId adds no folderId
		/// query, and a null includeHiddenForPath adds none either, leaving both to the service's
		/// own defaults.
		/// </summary>
		public async Task<IList<FileModelSummary>> GetFoldersContentAttributeAsync(string applicationCode, PagingFilter pagingFilter, string? folderId, DataAccessLevel? accessLevel, ContentAccess? contentAccess, BaseEntityFilter baseEntityFilter, bool? includeHiddenForPath, CancellationToken ct)
		{
			ct.ThrowIfCancellationRequested();

			var path = $"{this.ApiVersionPrefix}/Files/List";
			this.Logger.LogInformation($"Retrieving file model lists from {path}");

			var request = (await this.AddAuthenticationAndHeaders(Client.GetAsync(path), ct))
				.WithApplicationCode(applicationCode)
				.WithDataAccessLevel(accessLevel, contentAccess)
				.WithBaseEntityFilter(baseEntityFilter)
				.WithQueryIfNotEmpty(nameof(folderId), folderId)
				.WithQueryIfNotDefault(nameof(includeHiddenForPath), includeHiddenForPath)
				.WithEntityPagingFilterOptions(pagingFilter)
				.WithCancellationToken(ct)
				.AddDefaultRetryPolicy();

			var response = await this.GetResultAsync<CollectionResult<FileModelSummary>>(request, ct);

			// Falls back to an empty array when either the response or its Data is null, so
			// callers get an empty list instead of null.
			var fileModels = response?.Data ?? Array.Empty<FileModelSummary>();

			return fileModels;
		}

		#endregion

		#endregion
	}
}
