/*
 * Adds the sync and update operations to the partial SubjectManagerClient. Each method checks its
 * arguments and cancellation, then builds a relative URL from a version prefix and escaped
 * identifiers and logs the combined absolute target. It passes the request through
 * AddAuthenticationAndHeaders before sending. Update methods send a PUT with the model as JSON
 * body and query arguments, then deserialize the reply. The sync call sends a POST with HTTP
 * errors suppressed and reduces the outcome to a status check.
 */
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.ApiConnector;
using ALTEVO.SubjectManager.Connector.Options;
using ALTEVO.SubjectManager.Contracts.Model;
using System;
using System.Net;
using System.Net.Http;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Multitenancy.Contracts;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;

namespace ALTEVO.SubjectManager.Connector
{
    public partial class SubjectManagerClient : SecuredApiClientBase<SubjectManagerClientOptions, IConnectorTokenProvider>,
        ISubjectManagerClientContactEndpoint, ISubjectManagerClientContactGroupEndpoint,
        ISubjectManagerClientCurrencyEndpoint, ISubjectManagerClientCurrencyExchangeRateEndpoint, ISubjectManagerClientOrganizationRelationshipEndpoint,
        ISubjectManagerClientOrganizationRelationshipTypeEndpoint, ISubjectManagerClient
    {
        /// <summary>
        /// Because HTTP errors are ignored, a failing status yields false instead of an exception,
        /// but network failures and cancellation still throw.
        /// </summary>
        public async Task<bool> SyncContactGroups(CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            var subUrl = $"{ApiVersionPrefix}/ContactGroups/SyncContactGroups";
            Logger.LogInformation($"Synchronizing contact groups from {CombineUri(subUrl)}");
            // AddAuthenticationAndHeaders is awaited before chaining, so the error option and
            // cancellation token are set on the request it returns.
            var request = (await AddAuthenticationAndHeaders(Client.PostAsync(subUrl), ct)).WithOptions(ignoreHttpErrors: true).WithCancellationToken(ct);
            var response = await request.AsMessage();
            // Only 204 counts as success: a 200 with a body, for example, returns false.
            return response.StatusCode == HttpStatusCode.NoContent;
        }


        /// <summary>
        /// Unlike the other update methods, both identifiers are checked with IsNullOrWhiteSpace,
        /// so an id of "  " is rejected here with ArgumentNullException.
        /// </summary>
        public async Task<ContactModel2> UpdateContact(
    string organizationId,
    string contactId,
    ContactModelUpdate model,
    DataAccessLevel accessLevel,
    CancellationToken ct)
        {
            if (string.IsNullOrWhiteSpace(organizationId)) throw new ArgumentNullException(nameof(organizationId));
            if (string.IsNullOrWhiteSpace(contactId)) throw new ArgumentNullException(nameof(contactId));
            if (model == null) throw new ArgumentNullException(nameof(model));
            ct.ThrowIfCancellationRequested();

            
                // The organization id fills the segment after Contacts and the contact id the one
                // after organization; escaping turns "a/b" into "a%2Fb" so each id stays one path
                // segment.
                var subUrl =
                    $"{ApiVersionPrefix}/Contacts/{Uri.EscapeDataString(organizationId)}/organization/{Uri.EscapeDataString(contactId)}";
                Logger.LogInformation($"Update contact on {CombineUri(subUrl)}");

                // HTTP errors are not suppressed here as they are in SyncContactGroups, so a
                // failing status is not turned into a default result.
                var request = (await AddAuthenticationAndHeaders(Client.PutAsync(subUrl), ct))
                    .WithBody(model)
                    .WithArgument("accessLevel", accessLevel)
                    .WithCancellationToken(ct);
                var response = await request.As<ContactModel2>();
                return response;
        }



        /// <summary>
        /// Only this method uses ApiVersion2Prefix. Its id check is IsNullOrEmpty, so a whitespace
        /// id passes and is escaped, " " becoming "%20".
        /// </summary>
        public async Task<ContactTypeModel> UpdateContactType(
    string id,
    ContactTypeModelUpdate model,
    DataAccessLevel accessLevel,
    CancellationToken ct)
        {
            if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));
            if (model == null) throw new ArgumentNullException(nameof(model));
            ct.ThrowIfCancellationRequested();

            
                var subUrl = $"{ApiVersion2Prefix}/ContactTypes/{Uri.EscapeDataString(id)}";
                Logger.LogInformation($"Update Contact group on {CombineUri(subUrl)}");

                var request = (await AddAuthenticationAndHeaders(Client.PutAsync(subUrl), ct))
                    .WithBody(model)
                    .WithArgument("accessLevel", accessLevel)
                    .WithCancellationToken(ct);
                var response = await request.As<ContactTypeModel>();
                return response;
        }

        /// <summary>
        /// applicationCode is not validated and is sent as given, alongside the image flag and
        /// access level as query arguments.
        /// </summary>
        public async Task<OrganizationModel> UpdateOrganization(
    string organizationId,
    OrganizationModelUpdate model,
    string applicationCode,
    bool includeDefaultImages,
    DataAccessLevel accessLevel,
    CancellationToken ct)
        {
            if (string.IsNullOrEmpty(organizationId)) throw new ArgumentNullException(nameof(organizationId));
            if (model == null) throw new ArgumentNullException(nameof(model));
            ct.ThrowIfCancellationRequested();

            
                var subUrl = $"{ApiVersionPrefix}/Organizations/{Uri.EscapeDataString(organizationId)}";
                Logger.LogInformation($"Update organization on {CombineUri(subUrl)}");

                var request = (await AddAuthenticationAndHeaders(Client.PutAsync(subUrl), ct))
                    .WithBody(model)
                    .WithArgument("applicationCode", applicationCode)
                    .WithArgument("includeDefaultImages", includeDefaultImages)
                    .WithArgument("accessLevel", accessLevel)
                    .WithCancellationToken(ct);
                var response = await request.As<OrganizationModel>();
                return response;
        }

        /// <summary>
        /// Same PUT pattern as UpdateOrganization, with includeDefaultImages and accessLevel as
        /// query arguments.
        /// </summary>
        public async Task<PersonModel> UpdatePerson(
    string personId,
    PersonModelUpdate model,
    bool includeDefaultImages,
    DataAccessLevel accessLevel,
    CancellationToken ct)
        {
            if (string.IsNullOrEmpty(personId)) throw new ArgumentNullException(nameof(personId));
            if (model == null) throw new ArgumentNullException(nameof(model));
            ct.ThrowIfCancellationRequested();

            
                var subUrl = $"{ApiVersionPrefix}/Persons/{Uri.EscapeDataString(personId)}";
                Logger.LogInformation($"Update person on {CombineUri(subUrl)}");

                var request = (await AddAuthenticationAndHeaders(Client.PutAsync(subUrl), ct))
                    .WithBody(model)
                    .WithArgument("includeDefaultImages", includeDefaultImages)
                    .WithArgument("accessLevel", accessLevel)
                    .WithCancellationToken(ct);
                var response = await request.As<PersonModel>();
                return response;
        }
    }
}
