/*
 * Wraps the SubjectManager REST endpoints for organization relationship types, contacts and legal
 * forms as explicit interface methods of the partial client. Each method validates its arguments,
 * checks the cancellation token, builds a relative path under ApiVersionPrefix with escaped
 * identifiers, and logs the target address. It then passes a Pathoschild request through
 * AddAuthenticationAndHeaders and adds the accessLevel query argument along with any body, filter
 * or paging arguments. Finally it deserializes the response into the contract model. A single
 * lookup by id can tolerate non-success statuses through GetSingleResultAsync, while the lookup by
 * code and legal form creation explicitly disallow them.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.SubjectManager.Connector.Options;
using ALTEVO.SubjectManager.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Model;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;
using System;
using System.Net.Http;
using System.Threading;
using System.Threading.Tasks;
using ModelAssetMovement = ALTEVO.SubjectManager.Contracts.Model.AssetMovementModel;
using ModelAssetMovementCreate = ALTEVO.SubjectManager.Contracts.Model.AssetMovementModelCreate;
using ModelAssetMovementSummary = ALTEVO.SubjectManager.Contracts.Model.AssetMovementModelSummary;
using ModelBookkeepingBook = ALTEVO.SubjectManager.Contracts.Model.BookkeepingBookModel;
using ModelBookkeepingBookCreate = ALTEVO.SubjectManager.Contracts.Model.BookkeepingBookModelCreate;
using ModelBookkeepingBookSummary = ALTEVO.SubjectManager.Contracts.Model.BookkeepingBookModelSummary;
using ModelBookkeepingBookUpdate = ALTEVO.SubjectManager.Contracts.Model.BookkeepingBookModelUpdate;
using ModelCommunicationChannel = ALTEVO.SubjectManager.Contracts.Model.CommunicationChannelModel;
using ModelCommunicationChannelCreate = ALTEVO.SubjectManager.Contracts.Model.CommunicationChannelModelCreate;
using ModelCommunicationChannelSummary = ALTEVO.SubjectManager.Contracts.Model.CommunicationChannelModelSummary;
using ModelCommunicationChannelUpdate = ALTEVO.SubjectManager.Contracts.Model.CommunicationChannelModelUpdate;
using ModelContact = ALTEVO.SubjectManager.Contracts.Model.ContactModel2;
using ModelContactConfidentialityPolicy = ALTEVO.SubjectManager.Contracts.Model.ContactConfidentialityPolicyModel;
using ModelContactConfidentialityPolicyCreate = ALTEVO.SubjectManager.Contracts.Model.ContactConfidentialityPolicyModelCreate;
using ModelContactConfidentialityPolicyUpdate = ALTEVO.SubjectManager.Contracts.Model.ContactConfidentialityPolicyModelUpdate;
using ModelContactCreate = ALTEVO.SubjectManager.Contracts.Model.ContactModelCreate;
using ModelContactGroup = ALTEVO.SubjectManager.Contracts.Model.ContactGroupModel;
using ModelContactGroupCreate = ALTEVO.SubjectManager.Contracts.Model.ContactGroupModelCreate;
using ModelContactGroupMembership = ALTEVO.SubjectManager.Contracts.Model.ContactGroupMembershipModel;
using ModelContactGroupMembershipCreate = ALTEVO.SubjectManager.Contracts.Model.ContactGroupMembershipModelCreate;
using ModelContactGroupMembershipSummary = ALTEVO.SubjectManager.Contracts.Model.ContactGroupMembershipModelSummary;
using ModelContactGroupSummary = ALTEVO.SubjectManager.Contracts.Model.ContactGroupModelSummary;
using ModelContactGroupUpdate = ALTEVO.SubjectManager.Contracts.Model.ContactGroupModelUpdate;
using ModelContactReference = ALTEVO.SubjectManager.Contracts.Model.ContactReferenceModel;
using ModelContactReferenceCreate = ALTEVO.SubjectManager.Contracts.Model.ContactReferenceModelCreate;
using ModelContactReferenceSummary = ALTEVO.SubjectManager.Contracts.Model.ContactReferenceModelSummary;
using ModelContactReferenceUpdate = ALTEVO.SubjectManager.Contracts.Model.ContactReferenceModelUpdate;
using ModelContactRelationship = ALTEVO.SubjectManager.Contracts.Model.ContactRelationshipModel;
using ModelContactRelationshipCreate = ALTEVO.SubjectManager.Contracts.Model.ContactRelationshipModelCreate;
using ModelContactRelationshipSummary = ALTEVO.SubjectManager.Contracts.Model.ContactRelationshipModelSummary;
using ModelContactRelationshipType = ALTEVO.SubjectManager.Contracts.Model.ContactRelationshipTypeModel;
using ModelContactRelationshipTypeCreate = ALTEVO.SubjectManager.Contracts.Model.ContactRelationshipTypeModelCreate;
using ModelContactRelationshipTypeSummary = ALTEVO.SubjectManager.Contracts.Model.ContactRelationshipTypeModelSummary;
using ModelContactRelationshipTypeUpdate = ALTEVO.SubjectManager.Contracts.Model.ContactRelationshipTypeModelUpdate;
using ModelContactRelationshipUpdate = ALTEVO.SubjectManager.Contracts.Model.ContactRelationshipModelUpdate;
using ModelContactSummary = ALTEVO.SubjectManager.Contracts.Model.ContactModelSummary;
using ModelContactUpdate = ALTEVO.SubjectManager.Contracts.Model.ContactModelUpdate;
using ModelCurrency = ALTEVO.SubjectManager.Contracts.Model.CurrencyModel;
using ModelCurrencyCreate = ALTEVO.SubjectManager.Contracts.Model.CurrencyModelCreate;
using ModelCurrencyExchangeRate = ALTEVO.SubjectManager.Contracts.Model.CurrencyExchangeRateModel;
using ModelCurrencyExchangeRateCreate = ALTEVO.SubjectManager.Contracts.Model.CurrencyExchangeRateModelCreate;
using ModelCurrencyExchangeRateSummary = ALTEVO.SubjectManager.Contracts.Model.CurrencyExchangeRateModelSummary;
using ModelCurrencySummary = ALTEVO.SubjectManager.Contracts.Model.CurrencyModelSummary;
using ModelInvitation = ALTEVO.SubjectManager.Contracts.Model.InvitationModel;
using ModelInvitationSummary = ALTEVO.SubjectManager.Contracts.Model.InvitationModelSummary;
using ModelLegalForm = ALTEVO.SubjectManager.Contracts.Model.LegalFormModel;
using ModelLegalFormCreate = ALTEVO.SubjectManager.Contracts.Model.LegalFormModelCreate;
using ModelLegalFormSummary = ALTEVO.SubjectManager.Contracts.Model.LegalFormModelSummary;
using ModelLegalFormUpdate = ALTEVO.SubjectManager.Contracts.Model.LegalFormModelUpdate;
using ModelOrganization = ALTEVO.SubjectManager.Contracts.Model.OrganizationModel;
using ModelOrganizationAddress = ALTEVO.SubjectManager.Contracts.Model.OrganizationAddressModel;
using ModelOrganizationAddressSummary = ALTEVO.SubjectManager.Contracts.Model.OrganizationAddressModelSummary;
using ModelOrganizationAddressUpdate = ALTEVO.SubjectManager.Contracts.Model.OrganizationAddressModelUpdate;
using ModelOrganizationConfidentialityPolicy = ALTEVO.SubjectManager.Contracts.Model.OrganizationConfidentialityPolicyModel;
using ModelOrganizationConfidentialityPolicyCreate = ALTEVO.SubjectManager.Contracts.Model.OrganizationConfidentialityPolicyModelCreate;
using ModelOrganizationConfidentialityPolicyUpdate = ALTEVO.SubjectManager.Contracts.Model.OrganizationConfidentialityPolicyModelUpdate;
using ModelOrganizationCreate = ALTEVO.SubjectManager.Contracts.Model.OrganizationModelCreate;
using ModelOrganizationRelationship = ALTEVO.SubjectManager.Contracts.Model.OrganizationRelationshipModel;
using ModelOrganizationRelationshipCreate = ALTEVO.SubjectManager.Contracts.Model.OrganizationRelationshipModelCreate;
using ModelOrganizationRelationshipSummary = ALTEVO.SubjectManager.Contracts.Model.OrganizationRelationshipModelSummary;
using ModelOrganizationRelationshipType = ALTEVO.SubjectManager.Contracts.Model.OrganizationRelationshipTypeModel;
using ModelOrganizationRelationshipTypeCreate = ALTEVO.SubjectManager.Contracts.Model.OrganizationRelationshipTypeModelCreate;
using ModelOrganizationRelationshipTypeSummary = ALTEVO.SubjectManager.Contracts.Model.OrganizationRelationshipTypeModelSummary;
using ModelOrganizationRelationshipTypeUpdate = ALTEVO.SubjectManager.Contracts.Model.OrganizationRelationshipTypeModelUpdate;
using ModelOrganizationRelationshipUpdate = ALTEVO.SubjectManager.Contracts.Model.OrganizationRelationshipModelUpdate;
using ModelOrganizationSummary = ALTEVO.SubjectManager.Contracts.Model.OrganizationModelSummary;
using ModelOrganizationUpdate = ALTEVO.SubjectManager.Contracts.Model.OrganizationModelUpdate;
using ModelPaymentMethod = ALTEVO.SubjectManager.Contracts.Model.PaymentMethodModel;
using ModelPaymentMethodCreate = ALTEVO.SubjectManager.Contracts.Model.PaymentMethodModelCreate;
using ModelProcessingActivityType = ALTEVO.SubjectManager.Contracts.Model.ProcessingActivityTypeModel;
using ModelProcessingActivityTypeCreate = ALTEVO.SubjectManager.Contracts.Model.ProcessingActivityTypeModelCreate;
using ModelProcessingActivityTypeSummary = ALTEVO.SubjectManager.Contracts.Model.ProcessingActivityTypeModelSummary;
using ModelProcessingActivityTypeUpdate = ALTEVO.SubjectManager.Contracts.Model.ProcessingActivityTypeModelUpdate;
using ModelProcessing = ALTEVO.SubjectManager.Contracts.Model.ProcessingModel;
using ModelProcessingCreate = ALTEVO.SubjectManager.Contracts.Model.ProcessingModelCreate;
using ModelTag = ALTEVO.SubjectManager.Contracts.Model.TagModel;
using ModelTagCreate = ALTEVO.SubjectManager.Contracts.Model.TagModelCreate;
using ModelTagSummary = ALTEVO.SubjectManager.Contracts.Model.TagModelSummary;
using ModelTagUpdate = ALTEVO.SubjectManager.Contracts.Model.TagModelUpdate;

namespace ALTEVO.SubjectManager.Connector;

public partial class SubjectManagerClient :
    SecuredApiClientBase<SubjectManagerClientOptions, IConnectorTokenProvider>,
    ISubjectManagerClientContactEndpoint,
    ISubjectManagerClientContactGroupEndpoint,
    ISubjectManagerClientCurrencyEndpoint,
    ISubjectManagerClientCurrencyExchangeRateEndpoint,
    ISubjectManagerClientOrganizationRelationshipEndpoint,
    ISubjectManagerClientOrganizationRelationshipTypeEndpoint,
    ISubjectManagerClient
{
    #region organizationRelationshipTypes

    /// <summary>
    /// Fetches one relationship type by id. When acceptNotFound is true, allowAnyHttpStatus lets a
    /// non-success response come back without the HTTP client throwing, and GetSingleResultAsync
    /// decides the result from that response and the same flag. When it is false, a non-success
    /// status throws from the HTTP client.
    /// </summary>
    async Task<ModelOrganizationRelationshipType> ISubjectManagerClientOrganizationRelationshipTypeEndpoint.GetOrganizationRelationshipTypeAsync(
        string id,
        bool acceptNotFound,
        DataAccessLevel accessLevel,
        CancellationToken ct)
    {
        // IsNullOrEmpty rejects null and "" but lets a whitespace-only id through, where it is
        // escaped (" " becomes "%20") and sent. Both null and empty raise ArgumentNullException
        // rather than ArgumentException.
        if (string.IsNullOrEmpty(id))
        {
            throw new ArgumentNullException(nameof(id));
        }

        // Cancellation is checked before any logging, header work or network call, so an
        // already-cancelled token throws OperationCanceledException without sending anything.
        ct.ThrowIfCancellationRequested();
        // EscapeDataString keeps the id inside one path segment: an id of "a/b" becomes "a%2Fb",
        // so a slash in the id cannot turn the request into a different route such as byCode.
        var path = $"{ApiVersionPrefix}/OrganizationRelationshipTypes/{Uri.EscapeDataString(id)}";
        // CombineUri is used only for the log text; the request itself is built from the relative
        // path passed to Client.
        Logger.LogInformation($"Retrieving Organization relationship type from {CombineUri(path)}");

        // AddAuthenticationAndHeaders is awaited before the fluent calls, so accessLevel, the
        // status option and the token are added to the request it returns. The token is also
        // attached to the request, so cancellation during the HTTP call stops it too, not only the
        // check above.
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(path), ct))
            .WithArgument("accessLevel", accessLevel)
            .WithOptions(allowAnyHttpStatus: acceptNotFound)
            .WithCancellationToken(ct);

        // acceptNotFound is passed on so that GetSingleResultAsync reads the response in step with
        // the status option set above; changing one without the other would let error responses
        // through unhandled or make them throw early.
        ModelOrganizationRelationshipType modelOrganizationRelationshipType = await GetSingleResultAsync<ModelOrganizationRelationshipType>(request, acceptNotFound, ct);
        return modelOrganizationRelationshipType;
    }

    /// <summary>
    /// Lists relationship type summaries as one CollectionResult page, optionally narrowed by
    /// filter and paged by pagingFilter. Either one may be null, and a null argument adds nothing
    /// to the query.
    /// </summary>
    async Task<CollectionResult<ModelOrganizationRelationshipTypeSummary>> ISubjectManagerClientOrganizationRelationshipTypeEndpoint.GetOrganizationRelationshipTypesAsync(
        DataAccessLevel accessLevel,
        PagingFilter pagingFilter,
        OrganizationRelationshipTypeFilter filter,
        CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();
        var path = $"{ApiVersionPrefix}/OrganizationRelationshipTypes";
        Logger.LogInformation($"Retrieving Organization relationship types from {CombineUri(path)}");

        // Unlike the single lookup, no per-request status option is set here, so non-success
        // responses follow the client's configured handling.
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(path), ct))
            .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);
        // Without a paging filter no Offset or Limit is sent and the server's default page
        // applies. The filter's public properties are added to the query as arguments.
        if (filter != null)
        {
            // WithArguments returns the request, and the result is reassigned so that the paging
            // arguments below are added to the same chain.
            request = request.WithArguments(filter);
        }

        if (pagingFilter != null)
        {
            // Offset and Limit are always sent as a pair. With Offset 20 and Limit 10 the query
            // gains Offset=20 and Limit=10 next to accessLevel and any filter arguments.
            request = request.WithArgument("Offset", pagingFilter.Offset);
            request = request.WithArgument("Limit", pagingFilter.Limit);
        }

        // As deserializes the response body into the collection wrapper; the items and anything
        // else it carries come from the server as returned.
        CollectionResult<ModelOrganizationRelationshipTypeSummary> result = await request.As<CollectionResult<ModelOrganizationRelationshipTypeSummary>>();
        return result;
    }

    /// <summary>
    /// Looks a relationship type up by its code through the byCode route. There is no
    /// acceptNotFound flag, and allowAnyHttpStatus is fixed to false, so an unknown code surfaces
    /// as an exception from the HTTP client rather than as an empty result.
    /// </summary>
    async Task<ModelOrganizationRelationshipType> ISubjectManagerClientOrganizationRelationshipTypeEndpoint.GetOrganizationRelationshipTypeByCodeAsync(
        string code,
        DataAccessLevel accessLevel,
        CancellationToken ct)
    {
        // Same rule as the id lookup: null and "" throw, and a whitespace-only code is escaped and
        // sent.
        if (string.IsNullOrEmpty(code))
        {
            throw new ArgumentNullException(nameof(code));
        }

        ct.ThrowIfCancellationRequested();
        // The code is escaped like an id, so "x y" is sent as "byCode/x%20y". The literal byCode
        // segment keeps this route apart from the id route above.
        var path = $"{ApiVersionPrefix}/OrganizationRelationshipTypes/byCode/{Uri.EscapeDataString(code)}";
        Logger.LogInformation($"Retrieving Organization relationship type from {CombineUri(path)}");

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(path), ct))
            .WithArgument("accessLevel", accessLevel)
            .WithOptions(allowAnyHttpStatus: false)
            .WithCancellationToken(ct);

        // Read directly with As instead of GetSingleResultAsync, because a non-success status has
        // already thrown before deserialization is reached.
        ModelOrganizationRelationshipType modelOrganizationRelationshipType = await request.As<ModelOrganizationRelationshipType>();
        return modelOrganizationRelationshipType;
    }

    /// <summary>
    /// Replaces a relationship type with PUT and returns the model deserialized from the server's
    /// response.
    /// </summary>
    async Task<ModelOrganizationRelationshipType> ISubjectManagerClientOrganizationRelationshipTypeEndpoint.UpdateOrganizationRelationshipTypeAsync(
        string id,
        ModelOrganizationRelationshipTypeUpdate model,
        DataAccessLevel accessLevel,
        CancellationToken ct)
    {
        // The id is checked before the model, so when both are missing the exception names id.
        if (string.IsNullOrEmpty(id))
        {
            throw new ArgumentNullException(nameof(id));
        }

        if (model == null)
        {
            throw new ArgumentNullException(nameof(model));
        }

        // As in the other methods, cancellation and argument checks all run before any request is
        // built.
        ct.ThrowIfCancellationRequested();
        var path = $"{ApiVersionPrefix}/OrganizationRelationshipTypes/{Uri.EscapeDataString(id)}";
        Logger.LogInformation($"Update Organization relationship type on {CombineUri(path)}");

        // The update model becomes the request body, serialized by the client's formatters, while
        // accessLevel goes into the query string. No status option is set, so error handling
        // follows the client's configuration.
        var request = (await AddAuthenticationAndHeaders(Client.PutAsync(path), ct))
            .WithBody(model)
            .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);

        ModelOrganizationRelationshipType modelOrganizationRelationshipType = await request.As<ModelOrganizationRelationshipType>();
        return modelOrganizationRelationshipType;
    }

    #endregion

    #region contacts


    /// <summary>
    /// Create Contact on remote server
    /// </summary>
    /// <param name="organizationId">Identifier of Organization</param>
    /// <param name="model">Model with data</param>
    /// <param name="accessLevel">Data access level</param>
    /// <param name="ct">Cancellation token</param>
    async Task<ModelContact> ISubjectManagerClientContactEndpoint.CreateContactAsync(
        string organizationId,
        ModelContactCreate model,
        DataAccessLevel accessLevel,
        CancellationToken ct)
    {
        // Here the organization id is checked with IsNullOrWhiteSpace, so "  " is rejected, unlike
        // the id and code checks in the relationship type methods.
        if (string.IsNullOrWhiteSpace(organizationId))
        {
            throw new ArgumentNullException(paramName: nameof(organizationId));
        }

        // A null model throws ArgumentNullException before cancellation is checked or any request
        // is built.
        if (model == null)
        {
            throw new ArgumentNullException(paramName: nameof(model));
        }

        ct.ThrowIfCancellationRequested();
        // The organization id is escaped into the path; for example, "org 1" gives
        // "/Contacts/org%201/organization" after ApiVersionPrefix.
        string path =
                $"{ApiVersionPrefix}" +
                $"/Contacts/{Uri.EscapeDataString(organizationId)}/organization";
        Logger.LogInformation($"Create contact on {CombineUri(path)}");

        // organizationId is sent twice, once escaped in the path and again as a query argument,
        // and both copies come from the same parameter. The create model goes in the body.
        var request = (await AddAuthenticationAndHeaders(Client.PostAsync(path), ct))
            .WithBody(model)
            .WithArgument("organizationId", organizationId)
            .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);

        // The created contact is read from the response body as ContactModel2, the type behind the
        // ModelContact alias.
        ModelContact result = await request.As<ModelContact>();
        return result;
    }

    #endregion

    #region legalForms


    /// <summary>
    /// Create LegalForm on remote server
    /// </summary>
    /// <param name="model">Model with data</param>
    /// <param name="accessLevel">Data access level</param>
    /// <param name="ct">Cancellation token</param>
    async Task<ModelLegalForm> ISubjectManagerClientLegalFormEndpoint.CreateLegalFormAsync(
        ModelLegalFormCreate model,
        DataAccessLevel accessLevel,
        CancellationToken ct)
    {
        // Only the model is required, because legal forms are created at the collection path with
        // no owning identifier in the route.
        if (model == null)
        {
            throw new ArgumentNullException(paramName: nameof(model));
        }

        // Checked after validation, so a null model throws ArgumentNullException even when the
        // token is already cancelled.
        ct.ThrowIfCancellationRequested();
        string path = $"{ApiVersionPrefix}/LegalForms";
        Logger.LogInformation($"Create legal form on {CombineUri(path)}");

        // The status option is set to false explicitly, so a rejected create throws from the HTTP
        // client before As tries to read a LegalForm from the body.
        IRequest request =
            (await AddAuthenticationAndHeaders(Client.PostAsync(path), ct))
            .WithBody(model)
            .WithArgument("accessLevel", accessLevel)
            .WithOptions(allowAnyHttpStatus: false)
            .WithCancellationToken(ct);

        // The result is the legal form deserialized from the server's response to the POST.
        ModelLegalForm result = await request.As<ModelLegalForm>();
        return result;
    }

    #endregion
}
