/*
 * Fetches organizations, persons, countries and legal forms from the subject-manager API through
 * authenticated GET requests. Every method follows the same sequence: stop early if the token is
 * already cancelled, build a path under ApiVersionPrefix, log the combined address, pass the
 * request through AddAuthenticationAndHeaders, attach query arguments and the cancellation token,
 * then await the deserialized body. The by-id lookups for organizations and countries go through
 * GetSingleResultAsync with an acceptNotFound flag, while the other methods deserialize the
 * response directly with As.
 */
using System;
using System.Linq;
using System.Net.Http.Headers;
using System.Runtime.CompilerServices;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.Extensions;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.SubjectManager.Connector.Options;
using ALTEVO.SubjectManager.Contracts.Filtering;
using ALTEVO.SubjectManager.Contracts.InputModel;
using ALTEVO.SubjectManager.Contracts.Model;
using Microsoft.Extensions.Logging;
using ALTEVO.Core.Multitenancy.Contracts;
using Pathoschild.Http.Client;
using Microsoft.Net.Http.Headers;

namespace ALTEVO.SubjectManager.Connector
{
    public partial class SubjectManagerClient : SecuredApiClientBase<SubjectManagerClientOptions, IConnectorTokenProvider>, ISubjectManagerClientContactEndpoint, ISubjectManagerClientContactGroupEndpoint, ISubjectManagerClientCurrencyEndpoint, ISubjectManagerClientCurrencyExchangeRateEndpoint, ISubjectManagerClientOrganizationRelationshipEndpoint, ISubjectManagerClientOrganizationRelationshipTypeEndpoint, ISubjectManagerClient
    {
        /// <summary>
        /// Requests the Organizations/Current resource, so which organization comes back depends on
        /// the server and the authentication added to the request; applicationCode,
        /// includeDefaultImages and accessLevel travel as query arguments, which keeps the path
        /// fixed.
        /// </summary>
        public async Task<OrganizationModel> GetCurrentOrganizationAsync(string applicationCode = null, bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Any, CancellationToken ct = default(CancellationToken))
        {
            // Checking before any logging or header work means an already cancelled call ends with
            // OperationCanceledException and sends nothing.
            ct.ThrowIfCancellationRequested();
            string requestUri = $"{ApiVersionPrefix}/Organizations/Current";
            Logger.LogInformation($"Retrieving current organization from {CombineUri(requestUri)}");
            // AddAuthenticationAndHeaders is awaited first because it hands back the request
            // asynchronously; the arguments and token are chained onto that result, not onto the
            // raw GetAsync request.
            IRequest request = (await AddAuthenticationAndHeaders(Client.GetAsync(requestUri), ct)).WithArgument("applicationCode", applicationCode).WithArgument("includeDefaultImages", includeDefaultImages).WithArgument("accessLevel", accessLevel)
                .WithCancellationToken(ct);
            return await request.As<OrganizationModel>();
        }

        public async Task<OrganizationModel> GetOrganizationAsync(string organizationId, string applicationCode = null, bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Any, bool acceptNotFound = false, CancellationToken ct = default(CancellationToken))
        {
            // Null and empty are both rejected with ArgumentNullException, because an empty id
            // would leave the path ending in a bare slash.
            if (string.IsNullOrEmpty(organizationId))
            {
                throw new ArgumentNullException("organizationId");
            }
            ct.ThrowIfCancellationRequested();
            // EscapeDataString keeps the id a single path segment; for example, an id "a/b"
            // becomes "a%2Fb" instead of adding a path level.
            string requestUri = $"{ApiVersionPrefix}/Organizations/{Uri.EscapeDataString(organizationId)}";
            Logger.LogInformation($"Retrieving organization from {CombineUri(requestUri)}");
            IRequest request = (await AddAuthenticationAndHeaders(Client.GetAsync(requestUri), ct)).WithArgument("includeDefaultImages", includeDefaultImages).WithArgument("accessLevel", accessLevel).WithArgument("applicationCode", applicationCode)
                .WithCancellationToken(ct);
            // acceptNotFound is passed through unchanged, so GetSingleResultAsync decides how a
            // missing organization is reported.
            return await GetSingleResultAsync<OrganizationModel>(request, acceptNotFound, ct);
        }

        /// <summary>
        /// Same flow as the current-organization call, but with no applicationCode argument.
        /// </summary>
        public async Task<PersonModel> GetCurrentPersonAsync(bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Any, CancellationToken ct = default(CancellationToken))
        {
            ct.ThrowIfCancellationRequested();
            string requestUri = $"{ApiVersionPrefix}/Persons/Current";
            Logger.LogInformation($"Retrieving current person from {CombineUri(requestUri)}");
            IRequest request = (await AddAuthenticationAndHeaders(Client.GetAsync(requestUri), ct)).WithArgument("includeDefaultImages", includeDefaultImages).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct);
            return await request.As<PersonModel>();
        }

        /// <summary>
        /// Only id is required; languageCode is optional and is not validated.
        /// </summary>
        public async Task<CountryModel> GetCountryAsync(string id, string languageCode = null, bool acceptNotFound = false, CancellationToken ct = default(CancellationToken))
        {
            if (string.IsNullOrEmpty(id))
            {
                throw new ArgumentNullException("id");
            }
            ct.ThrowIfCancellationRequested();
            string requestUri = $"{ApiVersionPrefix}/Countries/{Uri.EscapeDataString(id)}";
            Logger.LogInformation($"Retrieving country from {CombineUri(requestUri)}");
            IRequest request = (await AddAuthenticationAndHeaders(Client.GetAsync(requestUri), ct)).WithCancellationToken(ct);
            // The Accept-Language header is added only for a non-empty code, and otherwise the
            // server picks the language; for example, "de" yields Accept-Language: de.
            if (!string.IsNullOrEmpty(languageCode))
            {
                request = request.WithHeader(HeaderNames.AcceptLanguage, languageCode);
            }
            return await GetSingleResultAsync<CountryModel>(request, acceptNotFound, ct);
        }

        /// <summary>
        /// There is no acceptNotFound flag here, and the body is deserialized directly with As. A
        /// null legalFormId reaches Uri.EscapeDataString, which throws ArgumentNullException.
        /// </summary>
        public async Task<LegalFormModel> GetLegalFormAsync(string legalFormId, DataAccessLevel accessLevel = DataAccessLevel.Any, CancellationToken ct = default(CancellationToken))
        {
            ct.ThrowIfCancellationRequested();
            string requestUri = $"{ApiVersionPrefix}/LegalForms/{Uri.EscapeDataString(legalFormId)}";
            Logger.LogInformation($"Retrieving legal forms from {CombineUri(requestUri)}");
            IRequest request = (await AddAuthenticationAndHeaders(Client.GetAsync(requestUri), ct)).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct);
            return await request.As<LegalFormModel>();
        }

        /// <summary>
        /// Only accessLevel is sent, with no paging or filter arguments, so the server decides what
        /// the returned CollectionResult contains.
        /// </summary>
        public async Task<CollectionResult<LegalFormListModel>> FindLegalFormsAsync(DataAccessLevel accessLevel = DataAccessLevel.Any, CancellationToken ct = default(CancellationToken))
        {
            ct.ThrowIfCancellationRequested();
            string requestUri = $"{ApiVersionPrefix}/LegalForms";
            Logger.LogInformation($"Retrieving legal forms from {CombineUri(requestUri)}");
            IRequest request = (await AddAuthenticationAndHeaders(Client.GetAsync(requestUri), ct)).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct);
            return await request.As<CollectionResult<LegalFormListModel>>();
        }
    }
}
