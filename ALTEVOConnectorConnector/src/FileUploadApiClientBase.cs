/*
 * Sends upload, status and delete requests for server-side file uploads to the versioned
 * FileUpload endpoint through the secured base client. Each call checks the cancellation token,
 * builds its URL from ApiVersionPrefix, logs the full address and passes the request through
 * AddAuthenticationAndHeaders before adding accessLevel as a query argument. Uploads post a
 * multipart form. Status reads go through GetSingleResultAsync. Deletes read the raw response so
 * that a 404 can be reported as false.
 */
using System;
using System.IO;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Connector.Connector.Contracts;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.Options;
using ALTEVO.Core.Multitenancy.Contracts;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;

namespace ALTEVO.Connector.Connector;

/// <summary>
/// generic base class for clients that can upload larger files via the Connectr
/// </summary>
/// <typeparam name="TOptions"></typeparam>
/// <typeparam name="TTokenProvider"></typeparam>
public abstract class FileUploadApiClientBase<TOptions, TTokenProvider> : SecuredApiClientBase<TOptions, TTokenProvider>, IFileUploadClient
	where TOptions : IApiClientOptions
	where TTokenProvider : IConnectorTokenProvider
{
	/// <inheritdoc />
	protected override string ApiVersionPrefix => "api/v1";

	/// <summary>
	/// create new client instance for file-uploads
	/// </summary>
	/// <param name="options"></param>
	/// <param name="logger"></param>
	/// <param name="tokenProvider"></param>
	/// <param name="headerProviders"></param>
	/// <param name="baseClient"></param>
	/// <param name="manageBaseClient"></param>
	protected FileUploadApiClientBase(TOptions options, ILogger logger, TTokenProvider tokenProvider, System.Collections.Generic.IEnumerable<IRequestHeaderProvider> headerProviders, HttpClient? baseClient = null, bool manageBaseClient = false)
		: base(options, logger, tokenProvider, headerProviders, baseClient, manageBaseClient)
	{
	}

	/// <inheritdoc />
	public async Task<FileUploadStatusModel> FileUploadAsync(DataAccessLevel accessLevel, string fileName, Stream fileContentStream, string? fileContentType = null, CancellationToken ct = default)
	{
		// Null and empty names are both rejected here, and both throw ArgumentNullException.
		if (string.IsNullOrEmpty(fileName)) throw new ArgumentNullException(nameof(fileName));
		ct.ThrowIfCancellationRequested();
		var requestUrl = $"{ApiVersionPrefix}/FileUpload";
		Logger.LogInformation($"Start file-upload to {CombineUri(requestUrl)}");
		var bodyContent = new System.Net.Http.MultipartFormDataContent();
		var fileContent = new StreamContent(fileContentStream);
		if (!string.IsNullOrEmpty(fileContentType))
		{
			// Content-Type takes only one value, so Add would throw if a value were already set;
			// removing it first avoids that.
			fileContent.Headers.Remove("Content-Type");
			fileContent.Headers.Add("Content-Type", fileContentType);
		}
		// The part is sent under the form field "file", with fileName as the filename in its
		// Content-Disposition header.
		bodyContent.Add(fileContent, "file", fileName);
		// The authentication step is awaited first and returns the request; the body, query
		// argument and token are chained onto that result.
		var requestHandle = (await AddAuthenticationAndHeaders(Client.PostAsync(requestUrl), ct))
			.WithBody(_ => bodyContent)
			.WithArgument("accessLevel", accessLevel)
			.WithCancellationToken(ct);
		// Without ignoreHttpErrors, Pathoschild throws on a non-success status instead of
		// returning a model.
		return await requestHandle.As<FileUploadStatusModel>();
	}

	/// <inheritdoc />
	public async Task<FileUploadStatusModel?> GetUploadStatusAsync(DataAccessLevel accessLevel, string uploadId, bool acceptNotFound = false, CancellationToken ct = default)
	{
		ct.ThrowIfCancellationRequested();
		// Escaping keeps the id inside one path segment, so "a/b" is sent as "a%2Fb".
		var requestUrl = $"{ApiVersionPrefix}/FileUpload/{Uri.EscapeDataString(uploadId)}";
		Logger.LogInformation($"Retrieving upload-status from {CombineUri(requestUrl)}");
		var requestHandle = (await AddAuthenticationAndHeaders(Client.GetAsync(requestUrl), ct))
			.WithArgument("accessLevel", accessLevel)
			.WithCancellationToken(ct);
		// acceptNotFound is passed on so the shared helper decides whether a missing upload yields
		// null.
		return await GetSingleResultAsync<FileUploadStatusModel>(requestHandle, acceptNotFound, ct);
	}

	/// <inheritdoc />
	public async Task<bool> DeleteUploadedFileAsync(DataAccessLevel accessLevel, string uploadId, CancellationToken ct = default)
	{
		ct.ThrowIfCancellationRequested();
		var requestUrl = $"{ApiVersionPrefix}/FileUpload/{Uri.EscapeDataString(uploadId)}";
		Logger.LogInformation($"Deleting uploaded-file on {CombineUri(requestUrl)}");
		// ignoreHttpErrors stops the client from throwing on error statuses, so a 404 can be
		// checked below.
		var requestHandle = (await AddAuthenticationAndHeaders(Client.DeleteAsync(requestUrl), ct))
			.WithArgument("accessLevel", accessLevel)
			.WithOptions(ignoreHttpErrors: true)
			.WithCancellationToken(ct);
		var response = await requestHandle.AsMessage();
		// A 404 means no matching upload, so it maps to false instead of an exception.
		if (response.StatusCode == System.Net.HttpStatusCode.NotFound)
		{
			return false;
		}
		//validate response-code
		response.EnsureSuccessStatusCode();
		// Reached only when the status code was in the success range.
		return true;
	}
}
