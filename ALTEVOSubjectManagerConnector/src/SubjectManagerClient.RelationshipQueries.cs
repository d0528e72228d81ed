using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Model;
using ALTEVO.SubjectManager.Connector.Options;

using Microsoft.Extensions.Logging;

using Pathoschild.Http.Client;

namespace ALTEVO.SubjectManager.Connector
{
	public partial class SubjectManagerClient : SecuredApiClientBase<SubjectManagerClientOptions, IConnectorTokenProvider>,
		ISubjectManagerClientContactEndpoint,
		ISubjectManagerClientContactGroupEndpoint,
		ISubjectManagerClientCurrencyEndpoint,
		ISubjectManagerClientCurrencyExchangeRateEndpoint,
		ISubjectManagerClientOrganizationRelationshipEndpoint,
		ISubjectManagerClientOrganizationRelationshipTypeEndpoint,
		ISubjectManagerClient
	{
		/// <summary>
		/// Lists relationships without their attached data. The pagingFilter and filter are
		/// expanded into query arguments after accessLevel.
		/// </summary>
		public async Task<Core.Paging.Contracts.CollectionResult<OrganizationRelationshipModelSummary>> GetOrganizationRelationshipsSummaryAsync(DataAccessLevel accessLevel, PagingFilter pagingFilter, OrganizationRelationshipFilter filter, CancellationToken ct)
		{
			// Cancellation is checked before the token request and header setup, so a cancelled
			// call does no network work.
			ct.ThrowIfCancellationRequested();

			var uri = $"{ApiVersionPrefix}/OrganizationRelationships";

			Logger?.LogInformation($"Retrieving Organization relationships from {CombineUri(uri)}");

			// Build a request URL with authentication
			var request = (await AddAuthenticationAndHeaders(Client.GetAsync(uri), ct))
				.WithCancellationToken(ct);

			// Allow passing optional parameter for controlling data access level.
			request = request.WithArgument("accessLevel", accessLevel);

			// Include paging and filter arguments
			request = request.WithArguments(pagingFilter);
			request = request.WithArguments(filter);

			// Execute the request
			var response = await request.As<Core.Paging.Contracts.CollectionResult<OrganizationRelationshipModelSummary>>();

			return response;
		}

		/// <summary>
		/// This does the same as the summary listing, but forces the server to include the attached
		/// data.
		/// </summary>
		public async Task<Core.Paging.Contracts.CollectionResult<OrganizationRelationshipModel>> GetOrganizationRelationshipsAsync(DataAccessLevel accessLevel, PagingFilter pagingFilter, OrganizationRelationshipFilter filter, CancellationToken ct)
		{
			// This sets IncludeData on the caller's own filter object, so the change remains after
			// the call returns. A null filter throws NullReferenceException here, before any
			// request is built.
			filter.IncludeData = true;

			ct.ThrowIfCancellationRequested();

			var uri = $"{ApiVersionPrefix}/OrganizationRelationships";

			Logger?.LogInformation($"Retrieving Organization relationships from {CombineUri(uri)}");

			// Build a request URL with authentication
			var request = (await AddAuthenticationAndHeaders(Client.GetAsync(uri), ct))
				.WithCancellationToken(ct);

			// Allow passing optional parameter for controlling data access level.
			request = request.WithArgument("accessLevel", accessLevel);

			// Include paging and filter arguments
			request = request.WithArguments(pagingFilter);
			request = request.WithArguments(filter);

			// Execute the request
			var response = await request.As<Core.Paging.Contracts.CollectionResult<OrganizationRelationshipModel>>();

			return response;
		}

		/// <summary>
		/// Both filters are optional. A null filter or baseEntityFilter adds no query arguments.
		/// </summary>
		public async Task<Core.Paging.Contracts.CollectionResult<OrganizationRelationshipModel>> GetOrganizationSolutionPartnersAsync(
			Core.Multitenancy.Contracts.DataAccessLevel accessLevel,
			PagingFilter? pagingFilter,
			BaseEntityFilter? baseEntityFilter,
			OrganizationRelationshipSolutionPartnerFilter? filter,
			CancellationToken ct)
		{
			ct.ThrowIfCancellationRequested();

			var uri = $"{ApiVersionPrefix}/OrganizationRelationships/solutionpartners";

			Logger?.LogInformation($"Retrieving Organization solutionpartner relationships from {CombineUri(uri)}");

			// Build a request URL with authentication
			var request = (await AddAuthenticationAndHeaders(Client.GetAsync(uri), ct))
				.WithCancellationToken(ct);

			// Allow passing optional parameter for controlling data access level.
			request = request.WithArgument("accessLevel", accessLevel);

			// Include paging and filter arguments
			request = request.WithArguments(pagingFilter);

			if (filter is not null)
			{
				// The caller's filter has its ModifiedFrom value cleared here and restored right
				// after WithArguments. This keeps WithArguments from sending it in its default
				// format, so it is sent once, below, in a fixed UTC form.
				var modifiedFrom = filter.ModifiedFrom;
				filter.ModifiedFrom = null;

				request = request.WithArguments(filter);
				filter.ModifiedFrom = modifiedFrom;

				// The value is converted to UTC and written with the round-trip "o" format, which
				// ends in "Z", so the query does not depend on the client's local time zone.
				if (modifiedFrom.HasValue)
					request = request.WithArgument("modifiedFrom", modifiedFrom.Value.ToUniversalTime().ToString("o"));
			}

			if (baseEntityFilter is not null)
				request = request.WithArguments(baseEntityFilter);

			// Execute the request
			var response = await request.As<Core.Paging.Contracts.CollectionResult<OrganizationRelationshipModel>>();

			return response;
		}

		public async Task<Core.Paging.Contracts.CollectionResult<OrganizationRelationshipModel>> GetOrganizationSuppliersAsync(
			Core.Multitenancy.Contracts.DataAccessLevel accessLevel,
			PagingFilter? pagingFilter,
			BaseEntityFilter? baseEntityFilter,
			OrganizationRelationshipSupplierFilter? filter,
			CancellationToken ct)
		{
			ct.ThrowIfCancellationRequested();

			var uri = $"{ApiVersionPrefix}/OrganizationRelationships/suppliers";

			Logger?.LogInformation($"Retrieving Organization supplier relationships from {CombineUri(uri)}");

			// Build a request URL with authentication
			var request = (await AddAuthenticationAndHeaders(Client.GetAsync(uri), ct))
				.WithCancellationToken(ct);

			// Allow passing optional parameter for controlling data access level.
			request = request.WithArgument("accessLevel", accessLevel);

			// Include paging and filter arguments
			request = request.WithArguments(pagingFilter);

			if (filter is not null)
			{
				// The caller's filter has its ModifiedFrom value cleared here and restored right
				// after WithArguments. This keeps WithArguments from sending it in its default
				// format, so it is sent once, below, in a fixed UTC form.
				var modifiedFrom = filter.ModifiedFrom;
				filter.ModifiedFrom = null;

				request = request.WithArguments(filter);
				filter.ModifiedFrom = modifiedFrom;

				// The value is converted to UTC and written with the round-trip "o" format, which
				// ends in "Z", so the query does not depend on the client's local time zone.
				if (modifiedFrom.HasValue)
					request = request.WithArgument("modifiedFrom", modifiedFrom.Value.ToUniversalTime().ToString("o"));
			}

			if (baseEntityFilter is not null)
				request = request.WithArguments(baseEntityFilter);

			// Execute the request
			var response = await request.As<Core.Paging.Contracts.CollectionResult<OrganizationRelationshipModel>>();

			return response;
		}

		public async Task<OrganizationRelationshipModel?> GetOrganizationRelationshipByIdAsync(DataAccessLevel accessLevel, string relationshipId, bool acceptNotFound, CancellationToken ct)
		{
			// An empty id is rejected the same way as null, so the path never ends in a bare
			// "/OrganizationRelationships/".
			if (string.IsNullOrEmpty(relationshipId))
				throw new ArgumentNullException(nameof(relationshipId));

			ct.ThrowIfCancellationRequested();

			// The id is escaped, so characters such as "/" or "?" stay inside one path segment
			// instead of changing the route or the query.
			var uri = ApiVersionPrefix + "/OrganizationRelationships/" + Uri.EscapeDataString(relationshipId);

			Logger?.LogInformation($"Retrieving Organization relationship type from {CombineUri(uri)}");

			// Build a request URL with authentication
			var request = (await AddAuthenticationAndHeaders(Client.GetAsync(uri), ct))
				.WithArgument("accessLevel", accessLevel)
				.WithOptions(acceptNotFound: acceptNotFound)
				.WithCancellationToken(ct);

			// acceptNotFound is passed both to the request options and to the helper. With it set,
			// a missing relationship can come back as null instead of an error.
			var response = await GetSingleResultAsync<OrganizationRelationshipModel>(request, acceptNotFound, ct);

			return response;
		}

		public async Task<TResult?> GetOrganizationRelationshipDataByIdAsync<TResult>(
			DataAccessLevel accessLevel,
			string relationshipId,
			string dataId,
			bool acceptNotFound,
			CancellationToken ct)
			where TResult : OrganizationRelationshipDataModel
		{
			// Both ids must be non-empty, because each becomes its own escaped path segment.
			if (string.IsNullOrEmpty(relationshipId))
				throw new ArgumentNullException(nameof(relationshipId));

			if (string.IsNullOrEmpty(dataId))
				throw new ArgumentNullException(nameof(dataId));

			ct.ThrowIfCancellationRequested();

			var uri = $"{ApiVersionPrefix}/OrganizationRelationships/{Uri.EscapeDataString(relationshipId)}/data/{Uri.EscapeDataString(dataId)}";

			Logger?.LogInformation($"Retrieving Organization relationship data from {CombineUri(uri)}");

			// Build a request URL with authentication
			var request = (await AddAuthenticationAndHeaders(Client.GetAsync(uri), ct))
				.WithArgument("accessLevel", accessLevel)
				.WithOptions(acceptNotFound: acceptNotFound)
				.WithCancellationToken(ct);

			// TResult picks the concrete data model to deserialize. It must derive from
			// OrganizationRelationshipDataModel.
			var response = await GetSingleResultAsync<TResult>(request, acceptNotFound, ct);

			return response;
		}
	}
}
