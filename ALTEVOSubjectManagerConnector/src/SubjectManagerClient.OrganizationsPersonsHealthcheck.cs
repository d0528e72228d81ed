/*
 * Wraps the subject manager service's organization, person, space-owner and health-check GET
 * endpoints. Each method first checks cancellation and builds a path under ApiVersionPrefix. It
 * then logs the full address through CombineUri and awaits AddAuthenticationAndHeaders on the
 * request from Client, and only after that chains query arguments and the cancellation token. List
 * calls deserialize a CollectionResult directly, single-item lookups go through
 * GetSingleResultAsync with an acceptNotFound flag, and the health check reads only the status
 * code.
 */
using System;
using System.Net.Http;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.SubjectManager.Connector.Options;
using ALTEVO.SubjectManager.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Model;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;

namespace ALTEVO.SubjectManager.Connector;

public partial class SubjectManagerClient : SecuredApiClientBase<SubjectManagerClientOptions, IConnectorTokenProvider>,
	ISubjectManagerClientContactEndpoint,
	ISubjectManagerClientContactGroupEndpoint,
	ISubjectManagerClientCurrencyEndpoint,
	ISubjectManagerClientCurrencyExchangeRateEndpoint,
	ISubjectManagerClientOrganizationRelationshipEndpoint,
	ISubjectManagerClientOrganizationRelationshipTypeEndpoint,
	ISubjectManagerClient
{
	public async Task<CollectionResult<OrganizationListModel>> GetOrganizationsAsync(
		OrganizationFilter organizationFilter,
		bool includeDefaultImages,
		DataAccessLevel accessLevel,
		CancellationToken ct)
	{
		ct.ThrowIfCancellationRequested();
		var requestUri = ApiVersionPrefix + "/Organizations";
		Logger.LogInformation($"Retrieving organization from {CombineUri(requestUri)}");
		// The authenticated request must be awaited before chaining, because every later
		// WithArgument call works on what it returns; includeDefaultImages and accessLevel are
		// sent whether or not a filter is given.
		var request = (await AddAuthenticationAndHeaders(Client.GetAsync(requestUri), ct))
		.WithArgument(nameof(includeDefaultImages), includeDefaultImages)
		.WithArgument(nameof(accessLevel), accessLevel)
		.WithCancellationToken(ct);


		// A null filter adds no Offset, Limit or search terms at all. With a filter, Offset and
		// Limit are always added, but text criteria only when non-empty, so Name "" sends no Name
		// argument.
		if (organizationFilter is not null)
		{
			// Argument names come from nameof, so renaming these filter properties changes the
			// query parameter names the service receives.
			request = request.WithArgument(nameof(organizationFilter.Offset), organizationFilter.Offset).WithArgument(nameof(organizationFilter.Limit), organizationFilter.Limit);

			if (!string.IsNullOrEmpty(organizationFilter.Name))
			{
				request = request.WithArgument(nameof(organizationFilter.Name), organizationFilter.Name);
			}

			if (!string.IsNullOrEmpty(organizationFilter.OrganizationIdentificationCountry))
			{
				request = request.WithArgument(nameof(organizationFilter.OrganizationIdentificationCountry), organizationFilter.OrganizationIdentificationCountry);
			}

			if (!string.IsNullOrEmpty(organizationFilter.OrganizationIdentificationNumber))
			{
				request = request.WithArgument(nameof(organizationFilter.OrganizationIdentificationNumber), organizationFilter.OrganizationIdentificationNumber);
			}
		}

		return await request.As<CollectionResult<OrganizationListModel>>();
	}

	public async Task<OrganizationModel> GetOrganizationByIdentificationAsync(
		string number,
		string countryCode,
		string applicationCode,
		bool includeDefaultImages,
		DataAccessLevel accessLevel,
		bool acceptNotFound,
		CancellationToken ct)
	{
		// Empty strings are rejected like null, because both values become path segments. These
		// checks run before the cancellation check, so bad input throws even with a cancelled
		// token.
		if (string.IsNullOrEmpty(number))
		{
			throw new ArgumentNullException(nameof(number));
		}

		if (string.IsNullOrEmpty(countryCode))
		{
			throw new ArgumentNullException(nameof(countryCode));
		}

		ct.ThrowIfCancellationRequested();
		// Example: countryCode "CZ" and number "12/34" give
		// ".../Organizations/identification/CZ/12%2F34"; escaping stops a slash in the number from
		// adding a path segment.
		var requestUri = $"{ApiVersionPrefix}/Organizations/identification/{Uri.EscapeDataString(countryCode)}/{Uri.EscapeDataString(number)}";
		Logger.LogInformation($"Retrieving organization from {CombineUri(requestUri)}");
		var request = (await AddAuthenticationAndHeaders(Client.GetAsync(requestUri), ct))
		.WithArgument(nameof(includeDefaultImages), includeDefaultImages)
		.WithArgument(nameof(accessLevel), accessLevel)
		.WithArgument(nameof(applicationCode), applicationCode)
		.WithCancellationToken(ct);


		// applicationCode is added as an argument even when null. Here acceptNotFound reaches only
		// GetSingleResultAsync and is not also applied through WithOptions.
		return await GetSingleResultAsync<OrganizationModel>(request, acceptNotFound, ct);
	}

	public async Task<PersonModel> GetPersonByIdAsync(
		string personId,
		bool includeDefaultImages,
		DataAccessLevel accessLevel,
		bool acceptNotFound,
		CancellationToken ct)
	{
		if (string.IsNullOrEmpty(personId))
		{
			throw new ArgumentNullException(nameof(personId));
		}

		ct.ThrowIfCancellationRequested();
		var requestUri = ApiVersionPrefix + "/Persons/" + Uri.EscapeDataString(personId);
		Logger.LogInformation($"Retrieving person from {CombineUri(requestUri)}");
		// acceptNotFound is used twice: passed positionally to WithOptions, where it sets whether
		// HTTP errors are ignored, and again to GetSingleResultAsync.
		var request = (await AddAuthenticationAndHeaders(Client.GetAsync(requestUri), ct))
		.WithArgument(nameof(includeDefaultImages), includeDefaultImages)
		.WithArgument(nameof(accessLevel), accessLevel)
		.WithOptions(acceptNotFound)
		.WithCancellationToken(ct);


		return await GetSingleResultAsync<PersonModel>(request, acceptNotFound, ct);
	}

	public async Task<CollectionResult<PersonListModel>> GetPersonsAsync(
		PersonFilter personFilter,
		bool includeDefaultImages,
		DataAccessLevel accessLevel,
		CancellationToken ct)
	{
		ct.ThrowIfCancellationRequested();
		var requestUri = ApiVersionPrefix + "/Persons";
		Logger.LogInformation($"Retrieving person from {CombineUri(requestUri)}");
		var request = (await AddAuthenticationAndHeaders(Client.GetAsync(requestUri), ct))
		.WithArgument(nameof(includeDefaultImages), includeDefaultImages)
		.WithArgument(nameof(accessLevel), accessLevel)
		.WithCancellationToken(ct);

		if (personFilter is not null)
		{
			// Same rule as for organizations: paging is always sent with a filter, each text
			// criterion only when non-empty.
			request = request.WithArgument(nameof(personFilter.Offset), personFilter.Offset)
				.WithArgument(nameof(personFilter.Limit), personFilter.Limit);

			if (!string.IsNullOrEmpty(personFilter.FirstName))
			{
				request = request.WithArgument(nameof(personFilter.FirstName), personFilter.FirstName);
			}

			if (!string.IsNullOrEmpty(personFilter.LastName))
			{
				request = request.WithArgument(nameof(personFilter.LastName), personFilter.LastName);
			}

			if (!string.IsNullOrEmpty(personFilter.Code))
			{
				request = request.WithArgument(nameof(personFilter.Code), personFilter.Code);
			}

			if (!string.IsNullOrEmpty(personFilter.Email))
			{
				request = request.WithArgument(nameof(personFilter.Email), personFilter.Email);
			}
		}

		// No ignoreHttpErrors option is set, so an error status is not turned into an empty result
		// here.
		return await request.As<CollectionResult<PersonListModel>>();
	}

	public async Task<OrganizationSpaceOwnerModel> GetSpaceOwnerOrganizationAsync(
		string applicationCode,
		bool includeDefaultImages,
		CancellationToken ct)
	{
		ct.ThrowIfCancellationRequested();
		var requestUri = ApiVersionPrefix + "/Organizations/SpaceOwner";
		Logger.LogInformation($"Retrieving space owner organization from {CombineUri(requestUri)}");
		// Unlike the other lookups, no accessLevel argument is sent; only applicationCode and
		// includeDefaultImages qualify the request.
		var request = (await AddAuthenticationAndHeaders(Client.GetAsync(requestUri), ct))
		.WithArgument(nameof(applicationCode), applicationCode)
		.WithArgument(nameof(includeDefaultImages), includeDefaultImages)
		.WithCancellationToken(ct);

		return await request.As<OrganizationSpaceOwnerModel>();
	}

	/// <inheritdoc />
	public async Task<bool> Healthcheck(CancellationToken ct)
	{
		ct.ThrowIfCancellationRequested();
		var requestUri = ApiVersionPrefix + "/Healthcheck";
		Logger.LogInformation($"Retrieving healthcheck from {CombineUri(requestUri)}");
		// Ignoring HTTP errors makes a failing status come back as a response rather than an
		// exception, so a 503 yields false. Cancellation and connection failures can still throw.
		var request = (await AddAuthenticationAndHeaders(Client.GetAsync(requestUri), ct))
		.WithOptions(ignoreHttpErrors: true)
		.WithCancellationToken(ct);

		// AsMessage returns the raw response without reading the body; IsSuccessStatusCode is true
		// only for status codes 200 to 299.
		var response = await request.AsMessage();
		return response.IsSuccessStatusCode;
	}
}
