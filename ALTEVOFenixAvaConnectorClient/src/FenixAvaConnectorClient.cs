/*
 * Sends authenticated HTTP calls for documents, document agenda and state types, and
 * organizations, one method per endpoint. It builds on a secured client base class that supplies
 * the HTTP client, logger, token-based authentication and shared result helpers. Async methods
 * reject bad ids, check the cancellation token, and build a relative path under ApiVersionPrefix
 * with escaped segments and query values. Most then log the full URI. Each passes its request
 * through AddAuthentication before adding filters, body or options, and the response either meets
 * a status check that throws ApiException with the body text or goes to the base
 * GetSingleResultAsync/GetDeleteResultAsync helpers. The synchronous methods block on their async
 * counterparts.
 */
using System;
using System.Collections.Generic;
using System.Net.Http;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.FenixAvaConnector.Client.Options;
using ALTEVO.FenixAvaConnector.Contracts.AvaModels;
using ALTEVO.FenixAvaConnector.Contracts.FenixModels;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using Pathoschild.Http.Client;

namespace ALTEVO.FenixAvaConnector.Client
{
	/// <inheritdoc cref="IFenixAvaConnectorClient"/>
	public partial class FenixAvaConnectorClient : SecuredApiClientBase<FenixAvaConnectorClientOptions, IConnectorTokenProvider>, IFenixAvaConnectorClient
	{
		/// <summary>
		/// Every resource path below starts with this value, and the same relative path is what
		/// CombineUri receives for the log lines.
		/// </summary>
		protected override string ApiVersionPrefix => "api/v1";

		/// <summary>
		/// <see cref="FenixAvaConnectorClient"/>
		/// </summary>
		/// <param name="options">Options</param>
		/// <param name="logger">Logger</param>
		/// <param name="tokenProvider">Token provider</param>
		/// <param name="headerProviders">Request header providers</param>
		/// <param name="baseClient">Optional base <see cref="HttpClient"/>. If not provided, new instance provided by HttpClientFactory will be maintained and will be injected into the FenixAvaConnectorClient instance</param>
		/// <param name="manageBaseClient">Optionaly specifies if injected base HTTP client should be handled by the FenixAvaConnectorClient instance</param>
		public static FenixAvaConnectorClient Create(FenixAvaConnectorClientOptions options, ILogger<FenixAvaConnectorClient> logger, IConnectorTokenProvider tokenProvider, IEnumerable<IRequestHeaderProvider> headerProviders, HttpClient baseClient = null, bool manageBaseClient = false)
		{
			// The logger typed to the concrete class converts to ILogger<IFenixAvaConnectorClient>
			// because ILogger<T> is covariant. Its category name stays that of the concrete class.
			return new FenixAvaConnectorClient(options, logger, tokenProvider, headerProviders, baseClient, manageBaseClient);
		}

		/// <summary>
		/// <see cref="FenixAvaConnectorClient"/>
		/// </summary>
		/// <param name="options">Options</param>
		/// <param name="logger">Logger</param>
		/// <param name="tokenProvider">Token provider</param>
		/// <param name="headerProviders">Request header providers</param>
		/// <param name="baseClient">Optional base <see cref="HttpClient"/>. If not provided, new instance of HttpClient will be maintained and will be injected into the FenixAvaConnectorClient instance</param>
		/// <param name="manageBaseClient">Optionaly specifies if injected base HTTP client should be handled by the FenixAvaConnectorClient instance</param>
		public FenixAvaConnectorClient(IOptions<FenixAvaConnectorClientOptions> options, ILogger<IFenixAvaConnectorClient> logger, IConnectorTokenProvider tokenProvider, IEnumerable<IRequestHeaderProvider> headerProviders, HttpClient baseClient = null, bool manageBaseClient = false)
			: this(options.Value, logger, tokenProvider, headerProviders, baseClient, manageBaseClient)
		{
		}

		/// <summary>
		/// <see cref="FenixAvaConnectorClient"/>
		/// </summary>
		/// <param name="options">Options</param>
		/// <param name="logger">Logger</param>
		/// <param name="tokenProvider">Token provider</param>
		/// <param name="headerProviders">Request header providers</param>
		/// <param name="baseClient">Optional base <see cref="HttpClient"/>. If not provided, new instance of HttpClient will be maintained and will be injected into the FenixAvaConnectorClient instance</param>
		/// <param name="manageBaseClient">Optionaly specifies if injected base HTTP client should be handled by the FenixAvaConnectorClient instance</param>
		public FenixAvaConnectorClient(FenixAvaConnectorClientOptions options, ILogger<IFenixAvaConnectorClient> logger, IConnectorTokenProvider tokenProvider, IEnumerable<IRequestHeaderProvider> headerProviders, HttpClient baseClient = null, bool manageBaseClient = false)
			: base(options, logger, tokenProvider, headerProviders, baseClient, manageBaseClient)
		{
		}

		/// <see cref="IFenixAvaConnectorClient.GetDocumentsAsync"/>
		public async Task<IList<DocumentModelSummary>> GetDocumentsAsync(decimal fenixIco, PagingFilter pagingFilter, CancellationToken ct = default)
		{
			// Cancellation is checked before any logging, token work or request building, so an
			// already cancelled token throws OperationCanceledException without reaching the
			// network.
			ct.ThrowIfCancellationRequested();

			// Example: fenixIco 12345678 gives api/v1/Documents/GetDocuments?fenixIco=12345678.
			// Decimal ToString follows the current culture, and EscapeDataString percent-encodes
			// any separator it produces, so 1,5 becomes 1%2C5.
			string resource = ApiVersionPrefix + $"/Documents/GetDocuments?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

			Logger.LogInformation($"Retrieving documents from {CombineUri(resource)}");

			// Paging values are added after authentication. The FluentHttpClient request is only
			// dispatched when AsResponse awaits it below, so everything chained here is in place
			// before sending.
			IRequest request = (await AddAuthentication(Client.GetAsync(resource), ct)).WithPagingFilter(pagingFilter).WithCancellationToken(ct);

			var response = await request.AsResponse();
			// A non-success status becomes ApiException carrying the response and its body text,
			// so callers see the server's error content.
			if (!response.IsSuccessStatusCode)
			{
				string content = await response.AsString();
				throw new ApiException(response, content);
			}

			var result = await response.As<ALTEVO.Core.Paging.Contracts.CollectionResult<DocumentModelSummary>>();

			// A null body or null Items collapses to an empty array, so callers never get null.
			// That array is fixed-size, so Add on it throws NotSupportedException.
			return result?.Items ?? Array.Empty<DocumentModelSummary>();
		}

		/// <see cref="IFenixAvaConnectorClient.GetDocumentsAsync"/>
		public IList<DocumentModelSummary> GetDocuments(PagingFilter pagingFilter, decimal fenixIco)
		{
			// Blocks the calling thread with the default token, so the call cannot be cancelled.
			// GetResult rethrows the original exception rather than an AggregateException. The
			// parameter order is the reverse of GetDocumentsAsync.
			return GetDocumentsAsync(fenixIco, pagingFilter).GetAwaiter().GetResult();
		}

		/// <see cref="IFenixAvaConnectorClient.GetDocumentByIdAsync"/>
		public async Task<DocumentModel> GetDocumentByIdAsync(Guid recordId, BaseEntityFilter baseEntityFilter, decimal fenixIco, bool acceptNotFound = false, CancellationToken ct = default)
		{
			// Guid.Empty is refused up front, before cancellation is checked or anything is
			// logged.
			if (recordId == Guid.Empty)
				throw new ArgumentNullException(nameof(recordId));

			ct.ThrowIfCancellationRequested();

			// The Guid's default format holds only hex digits and hyphens, so escaping leaves it
			// unchanged. For example, api/v1/Documents/{guid}?fenixIco=12345678.
			string resource = $"{ApiVersionPrefix}/Documents/{Uri.EscapeDataString(recordId.ToString())}?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

			Logger.LogInformation($"Retrieving documents from {CombineUri(resource)}");

			// Unlike the publish calls, no ignoreHttpErrors option is set. The base entity filter
			// is chained onto the path built above.
			IRequest request = (await AddAuthentication(Client.GetAsync(resource), ct)).WithBaseEntityFilter(baseEntityFilter).WithCancellationToken(ct);

			// The request is sent once, by the single-result helper, which honours acceptNotFound.
			DocumentModel result = await GetSingleResultAsync<DocumentModel>(request, acceptNotFound, ct);

			return result;
		}

		/// <see cref="IFenixAvaConnectorClient.PublishDocumentDataAsync(int,FenixDocumentPublishRequestModel,CancellationToken)"/>
		public async Task<DocumentModel> PublishDocumentDataAsync(int idEssDocument, FenixDocumentPublishRequestModel model, CancellationToken ct = default)
		{
			// Zero is the only value refused; negative ids go through to the server.
			if (idEssDocument == 0)
				throw new ArgumentNullException(nameof(idEssDocument));

			ct.ThrowIfCancellationRequested();

			// Example: idEssDocument 42 gives api/v1/Documents/42/Publish. Unlike the lookups, no
			// fenixIco travels with this call.
			string resource = ApiVersionPrefix + $"/Documents/{Uri.EscapeDataString(idEssDocument.ToString())}/Publish";

			Logger.LogInformation($"Creating documents on {CombineUri(resource)}");

			// The model is serialized as the POST body. ignoreHttpErrors stops the client from
			// throwing on its own, so the status check below can read the error body into
			// ApiException.
			IRequest request = (await AddAuthentication(Client.PostAsync(resource), ct)).WithBody(model).WithOptions(ignoreHttpErrors: true).WithCancellationToken(ct);

			var response = await request.AsResponse();
			if (!response.IsSuccessStatusCode)
			{
				string content = await response.AsString();
				throw new ApiException(response, content);
			}

			var result = await response.As<DocumentModel>();

			return result;
		}

		/// <see cref="IFenixAvaConnectorClient.PutDocumentInFolder(int,int,decimal,CancellationToken)"/>
		public async Task<DocumentPutInFolderModelResult> PutDocumentInFolder(int idEssDocument, int idEssFolder, decimal fenixIco, CancellationToken ct = default)
		{
			// Both ids are checked before the token, so a zero folder id fails even when the
			// document id is valid.
			if (idEssDocument == 0)
				throw new ArgumentNullException(nameof(idEssDocument));
			if (idEssFolder == 0)
				throw new ArgumentNullException(nameof(idEssFolder));

			ct.ThrowIfCancellationRequested();

			// Example: document 42, folder 7, fenixIco 12345678 gives
			// api/v1/Documents/42/PutInFolder/7?fenixIco=12345678.
			string resource = ApiVersionPrefix + $"/Documents/{Uri.EscapeDataString(idEssDocument.ToString())}/PutInFolder/{Uri.EscapeDataString(idEssFolder.ToString())}?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

			Logger.LogInformation($"Putting documents in folder on {CombineUri(resource)}");

			// The POST has no body; both ids and fenixIco travel in the URL.
			IRequest request = (await AddAuthentication(Client.PostAsync(resource), ct)).WithOptions(ignoreHttpErrors: true).WithCancellationToken(ct);

			var response = await request.AsResponse();
			if (!response.IsSuccessStatusCode)
			{
				string content = await response.AsString();
				throw new ApiException(response, content);
			}

			var result = await response.As<DocumentPutInFolderModelResult>();

			return result;
		}

		/// <see cref="IFenixAvaConnectorClient.GetDocumentReferenceNumberAsync"/>
		public async Task<string> GetDocumentReferenceNumberAsync(int idEssDocument, CancellationToken ct = default)
		{
			if (idEssDocument == 0)
				throw new ArgumentNullException(nameof(idEssDocument));

			ct.ThrowIfCancellationRequested();

			// Unlike its neighbours, this call writes no log line before sending. Its path has no
			// fenixIco, for example api/v1/Documents/42/ReferenceNumber.
			string resource = ApiVersionPrefix + $"/Documents/{Uri.EscapeDataString(idEssDocument.ToString())}/ReferenceNumber";

			IRequest request = (await AddAuthentication(Client.GetAsync(resource), ct)).WithOptions(ignoreHttpErrors: true).WithCancellationToken(ct);

			var response = await request.AsResponse();
			if (!response.IsSuccessStatusCode)
			{
				string content = await response.AsString();
				throw new ApiException(response, content);
			}

			// The body goes through the client's formatters as string, not read raw with AsString
			// as in the error branch.
			var result = await response.As<string>();

			return result;
		}

		/// <see cref="IFenixAvaConnectorClient.DeleteDocumentAsync(int,decimal,CancellationToken)"/>
		public async Task<bool> DeleteDocumentAsync(int idEssDocument, decimal fenixIco, CancellationToken ct = default)
		{
			if (idEssDocument == 0)
				throw new ArgumentNullException(nameof(idEssDocument));

			ct.ThrowIfCancellationRequested();

			// The id sits in the path before /Delete, for example
			// api/v1/Documents/42/Delete?fenixIco=12345678.
			string resource = $"{ApiVersionPrefix}/Documents/{Uri.EscapeDataString(idEssDocument.ToString())}/Delete?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

			Logger.LogInformation($"Deleting documents on {CombineUri(resource)}");

			IRequest request = (await AddAuthentication(Client.DeleteAsync(resource), ct)).WithOptions(ignoreHttpErrors: true).WithCancellationToken(ct);

			// The request is sent once, by the base helper: 404 gives false, other errors throw.
			bool result = await GetDeleteResultAsync(request, ct);

			return result;
		}

		/// <see cref="IFenixAvaConnectorClient.PublishDocumentAgendaDataAsync(decimal,CancellationToken)"/>
		public async Task<CollectionResult<DocumentAgendaModel>> PublishDocumentAgendaDataAsync(decimal fenixIco, CancellationToken ct = default)
		{
			ct.ThrowIfCancellationRequested();

			// The POST carries no body; fenixIco in the query string is its only input.
			string resource = ApiVersionPrefix + $"/DocumentAgenda/Publish?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

			Logger.LogInformation($"Creating document agenda types on {CombineUri(resource)}");

			IRequest request = (await AddAuthentication(Client.PostAsync(resource), ct)).WithOptions(ignoreHttpErrors: true).WithCancellationToken(ct);

			var response = await request.AsResponse();
			if (!response.IsSuccessStatusCode)
			{
				string content = await response.AsString();
				throw new ApiException(response, content);
			}

			// Returns the whole CollectionResult, not just Items as the list methods do, so a null
			// body reaches the caller as null.
			var result = await response.As<CollectionResult<DocumentAgendaModel>>();

			return result;
		}

		/// <see cref="IFenixAvaConnectorClient.PublishDocumentStateDataAsync(decimal,CancellationToken)"/>
		public async Task<CollectionResult<DocumentStateModel>> PublishDocumentStateDataAsync(decimal fenixIco, CancellationToken ct = default)
		{
			ct.ThrowIfCancellationRequested();

			// Mirrors the agenda publish call on the DocumentState route, again with fenixIco as
			// the only input.
			string resource = ApiVersionPrefix + $"/DocumentState/Publish?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

			Logger.LogInformation($"Creating document state types on {CombineUri(resource)}");

			IRequest request = (await AddAuthentication(Client.PostAsync(resource), ct)).WithOptions(ignoreHttpErrors: true).WithCancellationToken(ct);

			var response = await request.AsResponse();
			if (!response.IsSuccessStatusCode)
			{
				string content = await response.AsString();
				throw new ApiException(response, content);
			}

			// As with agenda types, the full CollectionResult is returned and may be null.
			var result = await response.As<CollectionResult<DocumentStateModel>>();

			return result;
		}

		/// <see cref="IFenixAvaConnectorClient.GetOrganizationsAsync"/>
		public async Task<IList<OrganizationModelSummary>> GetOrganizationsAsync(PagingFilter pagingFilter, decimal fenixIco, CancellationToken ct = default)
		{
			ct.ThrowIfCancellationRequested();

			// Same shape as the document list: fenixIco in the query, paging added by
			// WithPagingFilter.
			string resource = ApiVersionPrefix + $"/Organizations/GetOrganizations?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

			Logger.LogInformation($"Retrieving organizations from {CombineUri(resource)}");

			IRequest request = (await AddAuthentication(Client.GetAsync(resource), ct)).WithPagingFilter(pagingFilter).WithCancellationToken(ct);

			var response = await request.AsResponse();
			if (!response.IsSuccessStatusCode)
			{
				string content = await response.AsString();
				throw new ApiException(response, content);
			}

			var result = await response.As<ALTEVO.Core.Paging.Contracts.CollectionResult<OrganizationModelSummary>>();

			// As in GetDocumentsAsync, a missing body or missing Items yields an empty, fixed-size
			// array.
			return result?.Items ?? Array.Empty<OrganizationModelSummary>();
		}

		/// <see cref="IFenixAvaConnectorClient.GetOrganizationsAsync"/>
		public IList<OrganizationModelSummary> GetOrganizations(PagingFilter pagingFilter, decimal fenixIco)
		{
			// The parameter order here matches GetOrganizationsAsync. It blocks with the default
			// token and cannot be cancelled.
			return GetOrganizationsAsync(pagingFilter, fenixIco).GetAwaiter().GetResult();
		}

		/// <see cref="IFenixAvaConnectorClient.GetOrganizationByCodeAsync"/>
		public async Task<OrganizationModel> GetOrganizationByCodeAsync(string code, decimal fenixIco, bool acceptNotFound = false, CancellationToken ct = default)
		{
			// Null and empty codes are refused. A whitespace code passes and is escaped, so " "
			// becomes %20.
			if (string.IsNullOrEmpty(code))
				throw new ArgumentNullException(nameof(code));

			ct.ThrowIfCancellationRequested();

			// Escaping keeps a code such as A/B in one segment, as A%2FB, so it cannot add a path
			// level.
			string resource = ApiVersionPrefix + $"/Organizations/ByCode/{Uri.EscapeDataString(code)}";

			Logger.LogInformation($"Retrieving organization from {CombineUri(resource)}");

			IRequest request = (await AddAuthentication(Client.GetAsync(resource), ct)).WithArgument("fenixIco", fenixIco).WithCancellationToken(ct);

			// Unlike the document lookup, no status check or ignoreHttpErrors precedes the helper
			// call, so error and not-found handling rest entirely on GetSingleResultAsync and
			// acceptNotFound. fenixIco goes as a query argument, as in the other lookups.
			OrganizationModel result = await GetSingleResultAsync<OrganizationModel>(request, acceptNotFound, ct);

			return result;
		}

		/// <see cref="IFenixAvaConnectorClient.GetOrganizationByIdAsync"/>
		public async Task<OrganizationModel> GetOrganizationByIdAsync(Guid recordId, BaseEntityFilter baseEntityFilter, decimal fenixIco, bool acceptNotFound = false, CancellationToken ct = default)
		{
			// Guid.Empty is refused before any other work.
			if (recordId == Guid.Empty)
				throw new ArgumentNullException(nameof(recordId));

			ct.ThrowIfCancellationRequested();

			// Example: api/v1/Organizations/{guid}?fenixIco=12345678, built the same way as the
			// document lookup by id.
			string resource = $"{ApiVersionPrefix}/Organizations/{Uri.EscapeDataString(recordId.ToString())}?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

			Logger.LogInformation($"Retrieving organizations from {CombineUri(resource)}");

			IRequest request = (await AddAuthentication(Client.GetAsync(resource), ct)).WithBaseEntityFilter(baseEntityFilter).WithCancellationToken(ct);

			// As in the document lookup, the request is sent only inside the helper, and
			// acceptNotFound decides how a missing record is reported.
			OrganizationModel result = await GetSingleResultAsync<OrganizationModel>(request, acceptNotFound, ct);

			return result;
		}

		/// <see cref="IFenixAvaConnectorClient.PublishOrganizationDataAsync(int,CancellationToken)"/>
		public async Task<OrganizationModel> PublishOrganizationDataAsync(int idFenixEkoSub, CancellationToken ct = default)
		{
			// Zero is refused; as with the document ids, other values, negatives included, are
			// sent as they are.
			if (idFenixEkoSub == 0)
				throw new ArgumentNullException(nameof(idFenixEkoSub));

			ct.ThrowIfCancellationRequested();

			// Example: idFenixEkoSub 15 gives api/v1/Organizations/15/Publish. There is no body
			// and no fenixIco; the id in the path is the only input.
			string resource = ApiVersionPrefix + $"/Organizations/{Uri.EscapeDataString(idFenixEkoSub.ToString())}/Publish";

			Logger.LogInformation($"Creating organization on {CombineUri(resource)}");

			IRequest request = (await AddAuthentication(Client.PostAsync(resource), ct)).WithOptions(ignoreHttpErrors: true).WithCancellationToken(ct);

			var response = await request.AsResponse();
			if (!response.IsSuccessStatusCode)
			{
				string content = await response.AsString();
				throw new ApiException(response, content);
			}

			// A success response whose body is empty may come back as null rather than throwing.
			var result = await response.As<OrganizationModel>();

			return result;
		}

		/// <see cref="IFenixAvaConnectorClient.PublishOrganizationData(int)"/>
		public OrganizationModel PublishOrganizationData(int idFenixEkoSub)
		{
			// Blocks on the async call with the default token; an ApiException from a failed
			// status surfaces unwrapped.
			return PublishOrganizationDataAsync(idFenixEkoSub).GetAwaiter().GetResult();
		}
	}
}
