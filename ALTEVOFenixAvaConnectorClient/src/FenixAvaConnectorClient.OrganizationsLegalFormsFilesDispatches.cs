/*
 * Builds authenticated HTTP calls for organizations, payers, legal form types, files, dispatches
 * and subjects. Each method checks its arguments and the cancellation token, builds a relative
 * path under ApiVersionPrefix with escaped segments and query values, and logs the full URI from
 * CombineUri. AddAuthentication then wraps the request from the shared Client. Publish and create
 * calls turn a failure status into ApiException carrying the response body and deserialize the
 * body on success. Lookups by key hand the request to GetSingleResultAsync with acceptNotFound,
 * and deletions hand it to GetDeleteResultAsync.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.FenixAvaConnector.Client.Options;
using ALTEVO.FenixAvaConnector.Contracts.AvaModels;
using ALTEVO.FenixAvaConnector.Contracts.FenixModels;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;

namespace ALTEVO.FenixAvaConnector.Client;

public partial class FenixAvaConnectorClient
	: SecuredApiClientBase<FenixAvaConnectorClientOptions, IConnectorTokenProvider>, IFenixAvaConnectorClient
{
	public async Task<OrganizationModel> PublishOrganizationPayerDataAsync(int idFenixDluznik, CancellationToken ct = default)
	{
		// Zero, the default of int, counts as no id and is rejected before any path is built or
		// any request is created.
		if (idFenixDluznik == default) throw new ArgumentNullException(nameof(idFenixDluznik));
		// The token is checked before logging and authentication, so an already cancelled call
		// throws without touching the server.
		ct.ThrowIfCancellationRequested();

		// For an int, the escaping leaves the digits unchanged: 42 gives "42" and -5 gives "-5".
		// The path stays relative to the client's base address, and CombineUri is used only to log
		// the full address.
		string resource = $"{ApiVersionPrefix}/Organizations/Payer/{Uri.EscapeDataString(idFenixDluznik.ToString())}/Publish";

		Logger.LogInformation($"Creating organization on {CombineUri(resource)}");

		// AddAuthentication is awaited first because it may need the token. ignoreHttpErrors makes
		// an error status come back as a response instead of throwing, so the check below can read
		// the body.
		var request = ((await AddAuthentication(Client.PostAsync(resource), ct))
				.WithOptions(ignoreHttpErrors: true)).WithCancellationToken(ct);

		var response = await request.AsResponse();
		if (!response.IsSuccessStatusCode)
		{
			// The raw body is read as text so the ApiException carries the server's error message,
			// not just the status code.
			string content = await response.AsString();
			throw new ApiException(response, content);
		}

		// This point is reached only on a success status, and the JSON body is deserialized into
		// the model.
		var result = await response.As<OrganizationModel>();
		return result;
	}

	public async Task<bool> DeleteOrganizationAsync(int idFenixEkoSub, decimal fenixIco, CancellationToken ct = default)
	{
		if (idFenixEkoSub == default) throw new ArgumentNullException(nameof(idFenixEkoSub));
		ct.ThrowIfCancellationRequested();

		// The decimal is formatted with the current culture, so 12345678 gives "12345678". In a
		// culture with a comma separator, 1.5 gives "1,5", which is escaped to "1%2C5".
		string resource = $"{ApiVersionPrefix}/Organizations/{Uri.EscapeDataString(idFenixEkoSub.ToString())}/Delete?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

		Logger.LogInformation($"Deleting organization on {CombineUri(resource)}");

		var request = ((await AddAuthentication(Client.DeleteAsync(resource), ct))
				.WithOptions(ignoreHttpErrors: true)).WithCancellationToken(ct);

		// This method does no status check of its own. Sending the request and turning the
		// response into true or false are left to GetDeleteResultAsync.
		var result = await GetDeleteResultAsync(request, ct);
		return result;
	}

	public async Task<bool> DeleteOrganizationPayerAsync(int idFenixDluznik, decimal fenixIco, CancellationToken ct = default)
	{
		if (idFenixDluznik == default) throw new ArgumentNullException(nameof(idFenixDluznik));
		ct.ThrowIfCancellationRequested();
		// This path matches the one in DeleteOrganizationAsync except for the extra Payer segment,
		// so the id here is a payer id rather than an organization id.
		string resource = $"{ApiVersionPrefix}/Organizations/Payer/{Uri.EscapeDataString(idFenixDluznik.ToString())}/Delete?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

		Logger.LogInformation($"Deleting organization on {CombineUri(resource)}");

		var request = ((await AddAuthentication(Client.DeleteAsync(resource), ct))
				.WithOptions(ignoreHttpErrors: true)).WithCancellationToken(ct);
		var result = await GetDeleteResultAsync(request, ct);
		return result;
	}

	public async Task<IList<LegalFormTypeModel>> GetLegalFormTypesAsync(PagingFilter pagingFilter, decimal fenixIco, CancellationToken ct = default)
	{
		// Neither pagingFilter nor fenixIco is validated, so a zero fenixIco is sent as "0".
		ct.ThrowIfCancellationRequested();
		string resource = $"{ApiVersionPrefix}/LegalFormTypes/GetLegalFormTypes?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";
		Logger.LogInformation($"Retrieving legal form types from {CombineUri(resource)}");

		// Unlike the other calls, this GET does not set ignoreHttpErrors. The paging filter is
		// applied to the request after authentication is added.
		var request = ((await AddAuthentication(Client.GetAsync(resource), ct))
			.WithPagingFilter(pagingFilter))
			.WithCancellationToken(ct);

		var response = await request.AsResponse();
		if (!response.IsSuccessStatusCode)
		{
			string content = await response.AsString();
			throw new ApiException(response, content);
		}

		var result = await response.As<CollectionResult<LegalFormTypeModel>>();
		// A null body or null Items gives an empty list, so callers can enumerate the result
		// without a null check.
		return result?.Items ?? [];
	}

	/// <summary>
	/// With acceptNotFound, the caller asks for a missing code to be tolerated.
	/// </summary>
	public async Task<LegalFormTypeModel> GetLegalFormTypeByCodeAsync(string code, decimal fenixIco, bool acceptNotFound = false, CancellationToken ct = default)
	{
		// Only null and empty codes are rejected. A whitespace-only code is escaped and sent.
		if (string.IsNullOrEmpty(code)) throw new ArgumentNullException(nameof(code));
		ct.ThrowIfCancellationRequested();
		// Escaping keeps the code as one path segment, so "a/b" becomes "a%2Fb".
		string resource = $"{ApiVersionPrefix}/LegalFormTypes/ByCode/{Uri.EscapeDataString(code)}?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

		Logger.LogInformation($"Retrieving legal form type from {CombineUri(resource)}");

		// The request is only built here and not yet sent. It does not set ignoreHttpErrors, so
		// error handling is whatever GetSingleResultAsync applies.
		var request = (await AddAuthentication(Client.GetAsync(resource), ct)).WithCancellationToken(ct);

		// The request is sent once, by the single-result helper, which honours acceptNotFound.
		var result = await GetSingleResultAsync<LegalFormTypeModel>(request, acceptNotFound, ct);

		return result;
	}

	public async Task<CollectionResult<LegalFormTypeModel>> PublishLegalFormTypesDataAsync(CancellationToken ct = default)
	{
		// There are no parameters besides the token, so the publish request goes out with no body
		// and no query.
		ct.ThrowIfCancellationRequested();

		string resource = $"{ApiVersionPrefix}/LegalFormTypes/Publish";

		Logger.LogInformation($"Creating legal form types on {CombineUri(resource)}");

		var request = ((await AddAuthentication(Client.PostAsync(resource), ct))
				.WithOptions(ignoreHttpErrors: true)).WithCancellationToken(ct);

		var response = await request.AsResponse();
		if (!response.IsSuccessStatusCode)
		{
			string content = await response.AsString();
			throw new ApiException(response, content);
		}

		var result = await response.As<CollectionResult<LegalFormTypeModel>>();
		// The whole collection wrapper is returned unchanged, including any paging data the server
		// sends with the items.
		return result;
	}

	/// <summary>
	/// Deletes all legal form types for fenixIco.
	/// </summary>
	public async Task<bool> DeleteLegalFormTypesAsync(decimal fenixIco, CancellationToken ct = default)
	{
		ct.ThrowIfCancellationRequested();
		// There is no argument check here, so a fenixIco of zero is sent as "0" and the server
		// decides its scope.
		string resource = $"{ApiVersionPrefix}/LegalFormTypes/Delete?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

		Logger.LogInformation($"Deleting legal form types on {CombineUri(resource)}");

		var request = ((await AddAuthentication(Client.DeleteAsync(resource), ct))
				.WithOptions(ignoreHttpErrors: true)).WithCancellationToken(ct);
		var result = await GetDeleteResultAsync(request, ct);

		return result;
	}

	public async Task<FileModel> GetFileByExternalIdAsync(string externalId, decimal fenixIco, bool acceptNotFound = false, CancellationToken ct = default)
	{
		// The external id is a string, so null and empty are rejected. Other values are escaped
		// into one path segment.
		if (string.IsNullOrEmpty(externalId)) throw new ArgumentNullException(nameof(externalId));
		ct.ThrowIfCancellationRequested();

		string resource = $"{ApiVersionPrefix}/Files/ByExternalId/{Uri.EscapeDataString(externalId)}?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

		Logger.LogInformation($"Retrieving files from {CombineUri(resource)}");

		// As in the other lookups, the request is only built here and is sent once by
		// GetSingleResultAsync.
		var request = (await AddAuthentication(Client.GetAsync(resource), ct)).WithCancellationToken(ct);

		// The request is sent once, by the single-result helper, which honours acceptNotFound.
		var result = await GetSingleResultAsync<FileModel>(request, acceptNotFound, ct);

		return result;
	}

	public async Task<FileModel> PublishEssFileDataAsync(int idFenixEssSoubor, FenixSouborPublishRequestModel model, CancellationToken ct = default)
	{
		// Zero is rejected as a missing id, in the same way as the other int ids in this class.
		if (idFenixEssSoubor == default) throw new ArgumentNullException(nameof(idFenixEssSoubor));
		ct.ThrowIfCancellationRequested();

		string resource = $"{ApiVersionPrefix}/Files/{Uri.EscapeDataString(idFenixEssSoubor.ToString())}/PublishEss";

		Logger.LogInformation($"Creating files on {CombineUri(resource)}");

		// The model is serialized as the request body, and ignoreHttpErrors lets a failure status
		// reach the check below.
		var request = ((await AddAuthentication(Client.PostAsync(resource), ct))
				.WithOptions(ignoreHttpErrors: true)
				.WithBody(model))
				.WithCancellationToken(ct);

		var response = await request.AsResponse();
		if (!response.IsSuccessStatusCode)
		{
			string content = await response.AsString();
			throw new ApiException(response, content);
		}

		var result = await response.As<FileModel>();
		return result;
	}

	/// <summary>
	/// Returns the external-storage view of the ESS file. With acceptNotFound, a missing file
	/// gives null; any other error status throws.
	/// </summary>
	public async Task<ExternalFileModel> GetExternalFileByIdAsync(int idFenixEssSoubor, decimal fenixIco, bool acceptNotFound = false, CancellationToken ct = default)
	{
		if (idFenixEssSoubor == default) throw new ArgumentNullException(nameof(idFenixEssSoubor));
		ct.ThrowIfCancellationRequested();

		// This looks up by the numeric ESS file id, while GetFileByExternalIdAsync uses a string
		// id on a different route.
		string resource = $"{ApiVersionPrefix}/Files/GetExternalById/{Uri.EscapeDataString(idFenixEssSoubor.ToString())}?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

		Logger.LogInformation($"Retrieving file from {CombineUri(resource)}");

		var request = (await AddAuthentication(Client.GetAsync(resource), ct)).WithCancellationToken(ct);

		// The request is sent once, by the single-result helper, which honours acceptNotFound.
		var result = await GetSingleResultAsync<ExternalFileModel>(request, acceptNotFound, ct);

		return result;
	}

	public async Task<bool?> CreateDispatchAsync(string documentRecordId, FenixDispatchCreateRequestModel requestModel, CancellationToken ct = default)
	{
		// The document record id is a string, so null and empty are rejected. Any other value is
		// escaped into the path.
		if (string.IsNullOrEmpty(documentRecordId)) throw new ArgumentNullException(nameof(documentRecordId));
		ct.ThrowIfCancellationRequested();

		string resource = $"{ApiVersionPrefix}/Dispatches/{Uri.EscapeDataString(documentRecordId)}/Create";

		Logger.LogInformation($"Adding dispatch to queue on {CombineUri(resource)}");

		// This call sets the body before the options, which gives the same request as setting them
		// in the other order.
		var request = ((await AddAuthentication(Client.PostAsync(resource), ct))
				.WithBody(requestModel)
				.WithOptions(ignoreHttpErrors: true))
				.WithCancellationToken(ct);

		var response = await request.AsResponse();

		if (!response.IsSuccessStatusCode)
		{
			string content = await response.AsString();
			throw new ApiException(response, content);
		}

		// The body is read as a nullable bool, so a JSON null is returned as null rather than
		// false.
		var result = await response.As<bool?>();
		return result;
	}

	public async Task<bool?> PublishDispatchAsync(decimal fenixIco, int idEssDocument, CancellationToken ct = default)
	{
		if (idEssDocument == default) throw new ArgumentNullException(nameof(idEssDocument));
		ct.ThrowIfCancellationRequested();

		// The int is placed in the path without escaping, since its digits and an optional minus
		// sign need none.
		string resource = $"{ApiVersionPrefix}/Dispatches/{idEssDocument}/Publish?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

		Logger.LogInformation($"Publishing dispatch on {CombineUri(resource)}");

		var request = ((await AddAuthentication(Client.PostAsync(resource), ct))
				.WithOptions(ignoreHttpErrors: true))
				.WithCancellationToken(ct);

		// As in the other publish calls, a non-success status is turned into ApiException with the
		// body text.
		var response = await request.AsResponse();

		if (!response.IsSuccessStatusCode)
		{
			string content = await response.AsString();
			throw new ApiException(response, content);
		}

		var result = await response.As<bool?>();
		return result;
	}

	public async Task<bool?> PublishSubjectAsync(int idEssSubjekt, FenixSubjectModelPublish subjektModel, CancellationToken ct = default)
	{
		if (idEssSubjekt == default) throw new ArgumentNullException(nameof(idEssSubjekt));
		ct.ThrowIfCancellationRequested();

		// This subject call is routed under Dispatches, and the subject model goes in the body
		// while the id goes in the path.
		string resource = $"{ApiVersionPrefix}/Dispatches/{idEssSubjekt}/PublishSubject";

		Logger.LogInformation($"Publishing subject on {CombineUri(resource)}");

		var request = ((await AddAuthentication(Client.PostAsync(resource), ct))
				.WithBody(subjektModel)
				.WithOptions(ignoreHttpErrors: true))
				.WithCancellationToken(ct);

		var response = await request.AsResponse();

		if (!response.IsSuccessStatusCode)
		{
			string content = await response.AsString();
			throw new ApiException(response, content);
		}

		// This returns null, true or false exactly as the server's body deserializes.
		var result = await response.As<bool?>();
		return result;
	}
}
