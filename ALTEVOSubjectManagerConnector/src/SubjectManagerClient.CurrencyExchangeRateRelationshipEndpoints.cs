/*
 * Implements the currency, currency exchange rate and organization relationship endpoints of the
 * subject manager client as thin HTTP wrappers over fluent Pathoschild requests. Each method
 * checks its required arguments and stops early if cancellation was already requested. It then
 * builds a versioned resource path with escaped ids, logs the target, and passes the base request
 * through AddAuthenticationAndHeaders before chaining the access level argument and the token. The
 * throwing GetByIdAsync overloads delegate to the acceptNotFound overloads through the Currencies
 * and CurrencyExchangeRates properties and turn a null result into KeyNotFoundException. Both
 * delete methods report a 404 as false instead of an error.
 */
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Http;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.SubjectManager.Connector.Options;
using ALTEVO.SubjectManager.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Model;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;

namespace ALTEVO.SubjectManager.Connector;

public partial class SubjectManagerClient : SecuredApiClientBase<SubjectManagerClientOptions, IConnectorTokenProvider>, ISubjectManagerClientContactEndpoint, ISubjectManagerClientContactGroupEndpoint, ISubjectManagerClientCurrencyEndpoint, ISubjectManagerClientCurrencyExchangeRateEndpoint, ISubjectManagerClientOrganizationRelationshipEndpoint, ISubjectManagerClientOrganizationRelationshipTypeEndpoint, ISubjectManagerClient
{
    /// <summary>
    /// Strict lookup that calls the acceptNotFound overload with false through the Currencies
    /// property. A null that still comes back is turned into KeyNotFoundException, so callers of
    /// this overload never see a null currency. A null or empty id throws ArgumentNullException
    /// before any request is built.
    /// </summary>
    async Task<CurrencyModel?> ISubjectManagerClientCurrencyEndpoint.GetByIdAsync(DataAccessLevel accessLevel, string id, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));

        var model = await Currencies.GetByIdAsync(accessLevel, id, false, ct);
        if (model == null)
        {
            throw new KeyNotFoundException("Currency by id not found.");
        }
        return model;
    }

    /// <summary>
    /// With acceptNotFound true, a missing currency may come back as null. The flag is passed both
    /// to WithOptions on the request and to GetSingleResultAsync, which produces the final result
    /// from that request.
    /// </summary>
    async Task<CurrencyModel?> ISubjectManagerClientCurrencyEndpoint.GetByIdAsync(DataAccessLevel accessLevel, string id, bool acceptNotFound, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));
        ct.ThrowIfCancellationRequested();

        // Uri.EscapeDataString keeps the id a single path segment. For example, id "a/b" becomes
        // "a%2Fb", so the path ends in /Currencies/a%2Fb and not in two segments.
        var resource = $"{ApiVersionPrefix}/Currencies/{Uri.EscapeDataString(id)}";
        Logger.LogInformation($"Retrieving Currency from {CombineUri(resource)}");
        // The base GET is awaited through AddAuthenticationAndHeaders first, and the access level,
        // options and token are chained onto the request it returns, so they are added after the
        // headers.
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithArgument("accessLevel", accessLevel)
            .WithOptions(acceptNotFound)
            .WithCancellationToken(ct);

        var result = await GetSingleResultAsync<CurrencyModel>(request, acceptNotFound, ct);
        return result;
    }

    /// <summary>
    /// Lists currency summaries for the given access level. Without a paging filter, no Offset or
    /// Limit argument is sent at all.
    /// </summary>
    async Task<CollectionResult<CurrencyModelSummary>> ISubjectManagerClientCurrencyEndpoint.GetCurrenciesAsync(DataAccessLevel accessLevel, PagingFilter? pagingFilter, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Currencies";
        // Only the resource path is logged; the query arguments added afterwards do not appear in
        // the message.
        Logger.LogInformation($"Retrieving Currency from {CombineUri(resource)}");
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);

        if (pagingFilter != null)
        {
            // The argument names come from nameof, so the query carries parameters literally named
            // Offset and Limit next to accessLevel.
            request = request.WithArgument(nameof(pagingFilter.Offset), pagingFilter.Offset);
            request = request.WithArgument(nameof(pagingFilter.Limit), pagingFilter.Limit);
        }

        var result = await request.As<CollectionResult<CurrencyModelSummary>>();
        return result;
    }

    /// <summary>
    /// Follows the same paging rules as GetCurrenciesAsync, but calls the export path and
    /// deserializes full CurrencyModel items rather than summaries.
    /// </summary>
    async Task<CollectionResult<CurrencyModel>> ISubjectManagerClientCurrencyEndpoint.ExportCurrenciesAsync(DataAccessLevel accessLevel, PagingFilter? pagingFilter, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Currencies/export";
        Logger.LogInformation($"Retrieving Currency from {CombineUri(resource)}");
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);

        if (pagingFilter != null)
        {
            request = request.WithArgument(nameof(pagingFilter.Offset), pagingFilter.Offset);
            request = request.WithArgument(nameof(pagingFilter.Limit), pagingFilter.Limit);
        }

        var result = await request.As<CollectionResult<CurrencyModel>>();
        return result;
    }

    /// <summary>
    /// Checks both the id and the model for null before any network work. The update model is sent
    /// as the PUT body, and the response body is read back as a CurrencyModel.
    /// </summary>
    async Task<CurrencyModel> ISubjectManagerClientCurrencyEndpoint.UpdateAsync(DataAccessLevel accessLevel, string id, CurrencyModelUpdate model, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));
        if (model is null) throw new ArgumentNullException(nameof(model));
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Currencies/{Uri.EscapeDataString(id)}";
        Logger.LogInformation($"Update Currency on {CombineUri(resource)}");
        var request = (await AddAuthenticationAndHeaders(Client.PutAsync(resource), ct))
            .WithBody(model)
            .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);

        var result = await request.As<CurrencyModel>();
        return result;
    }

    /// <summary>
    /// POSTs the model to the exchange rate collection path without an id and deserializes the
    /// response body as the created exchange rate.
    /// </summary>
    async Task<CurrencyExchangeRateModel> ISubjectManagerClientCurrencyExchangeRateEndpoint.CreateNewAsync(DataAccessLevel accessLevel, CurrencyModelCreate model, CancellationToken ct)
    {
        if (model is null) throw new ArgumentNullException(nameof(model));
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/CurrencyExchangeRates";
        Logger.LogInformation($"Create Currency exchange rate on {CombineUri(resource)}");
        var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource), ct))
            .WithBody(model)
            .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);

        var result = await request.As<CurrencyExchangeRateModel>();
        return result;
    }

    async Task<bool> ISubjectManagerClientCurrencyExchangeRateEndpoint.DeleteAsync(DataAccessLevel accessLevel, string id, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/CurrencyExchangeRates/{Uri.EscapeDataString(id)}";
        Logger.LogInformation($"Deleting Currency exchange rate on {CombineUri(resource)}");
        var request = (await AddAuthenticationAndHeaders(Client.DeleteAsync(resource), ct))
            .WithOptions(true)
            .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);

        var result = await request.AsMessage();

        // A 404 is reported as false. Any other non-success status throws HttpRequestException
        // through EnsureSuccessStatusCode, and only a success status reaches the true return.
        if (result.StatusCode == HttpStatusCode.NotFound) return false;

        result.EnsureSuccessStatusCode();
        return true;
    }

    /// <summary>
    /// Strict exchange rate lookup that mirrors the currency version. It delegates with
    /// acceptNotFound false through the CurrencyExchangeRates property and converts a null result
    /// into KeyNotFoundException.
    /// </summary>
    async Task<CurrencyExchangeRateModel> ISubjectManagerClientCurrencyExchangeRateEndpoint.GetByIdAsync(DataAccessLevel accessLevel, string id, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));

        var model = await CurrencyExchangeRates.GetByIdAsync(accessLevel, id, false, ct);
        if (model == null)
        {
            throw new KeyNotFoundException("Currency exchange rates by id not found.");
        }
        return model;
    }

    /// <summary>
    /// Path escaping and flag handling match the currency overload; only the resource segment and
    /// the result type differ.
    /// </summary>
    async Task<CurrencyExchangeRateModel?> ISubjectManagerClientCurrencyExchangeRateEndpoint.GetByIdAsync(DataAccessLevel accessLevel, string id, bool acceptNotFound, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/CurrencyExchangeRates/{Uri.EscapeDataString(id)}";
        Logger.LogInformation($"Retrieving Currency exchange rate from {CombineUri(resource)}");
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithArgument("accessLevel", accessLevel)
            .WithOptions(acceptNotFound)
            .WithCancellationToken(ct);

        var result = await GetSingleResultAsync<CurrencyExchangeRateModel>(request, acceptNotFound, ct);
        return result;
    }

    /// <summary>
    /// Builds the query from three sources in order: the access level, the optional paging values,
    /// then the optional filter's own properties. A null pagingFilter or filter simply adds nothing
    /// for that part.
    /// </summary>
    async Task<CollectionResult<CurrencyExchangeRateModelSummary>> ISubjectManagerClientCurrencyExchangeRateEndpoint.GetCurrencyExchangeRatesAsync(DataAccessLevel accessLevel, PagingFilter? pagingFilter, CurrencyExchangeRateFilter? filter, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/CurrencyExchangeRates";
        Logger.LogInformation($"Retrieving Currency exchange rate from {CombineUri(resource)}");
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);

        if (pagingFilter != null)
        {
            request = request.WithArgument(nameof(pagingFilter.Offset), pagingFilter.Offset);
            request = request.WithArgument(nameof(pagingFilter.Limit), pagingFilter.Limit);
        }

        if (filter != null)
        {
            var upToLatestDate = filter.UpToLatestDate;
            // UpToLatestDate is cleared before the filter is turned into query arguments, so that
            // it is sent only once, in the explicit format below. The value is put back on the
            // caller's filter object once the arguments have been added.
            filter.UpToLatestDate = null;
            request = request.WithArguments(filter);
            filter.UpToLatestDate = upToLatestDate;
            // Added only when the saved value exists. It is converted to UTC and formatted with
            // the round-trip "o" specifier, so the text sent is ISO 8601 and does not depend on
            // the caller's time zone or culture.
            if (upToLatestDate.HasValue) request = request.WithArgument(nameof(filter.UpToLatestDate), upToLatestDate.Value.ToUniversalTime().ToString("o"));
        }

        var result = await request.As<CollectionResult<CurrencyExchangeRateModelSummary>>();
        return result;
    }

    /// <summary>
    /// Works like the currency update, with the id checks and escaping unchanged, but targets the
    /// exchange rate path and deserializes the response as a CurrencyExchangeRateModel.
    /// </summary>
    async Task<CurrencyExchangeRateModel> ISubjectManagerClientCurrencyExchangeRateEndpoint.UpdateAsync(DataAccessLevel accessLevel, string id, CurrencyModelUpdate model, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));
        if (model is null) throw new ArgumentNullException(nameof(model));
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/CurrencyExchangeRates/{Uri.EscapeDataString(id)}";
        Logger.LogInformation($"Update Currency exchange rate on {CombineUri(resource)}");
        var request = (await AddAuthenticationAndHeaders(Client.PutAsync(resource), ct))
            .WithBody(model)
            .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);

        var result = await request.As<CurrencyExchangeRateModel>();
        return result;
    }

    /// <summary>
    /// Creates a relationship by POSTing the model to the relationship collection and reading the
    /// created OrganizationRelationshipModel from the response.
    /// </summary>
    async Task<OrganizationRelationshipModel> ISubjectManagerClientOrganizationRelationshipEndpoint.CreateOrganizationRelationshipAsync(DataAccessLevel accessLevel, OrganizationRelationshipModelCreate model, CancellationToken ct)
    {
        if (model is null) throw new ArgumentNullException(nameof(model));
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/OrganizationRelationships";
        Logger.LogInformation($"Create Organization relationship on {CombineUri(resource)}");
        var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource), ct))
            .WithBody(model)
            .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);

        var result = await request.As<OrganizationRelationshipModel>();
        return result;
    }

    /// <summary>
    /// Generic variant that posts any non-null model to the data sub-resource of one relationship.
    /// It deserializes the response as whatever TResult the caller names, so the caller must pick a
    /// TResult that matches what the server returns.
    /// </summary>
    async Task<TResult> ISubjectManagerClientOrganizationRelationshipEndpoint.CreateOrganizationRelationshipDataAsync<TModel, TResult>(DataAccessLevel accessLevel, string relationshipId, TModel model, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(relationshipId)) throw new ArgumentNullException(nameof(relationshipId));
        if (model is null) throw new ArgumentNullException(nameof(model));
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/OrganizationRelationships/{Uri.EscapeDataString(relationshipId)}/data";
        Logger.LogInformation($"Create Organization relationship on {CombineUri(resource)}");
        var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource), ct))
            .WithBody(model)
            .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);

        var result = await request.As<TResult>();
        return result;
    }

    async Task<OrganizationRelationshipModel> ISubjectManagerClientOrganizationRelationshipEndpoint.UpdateTenantFederationStandardDataAsync(DataAccessLevel accessLevel, string relationshipId, string solutionPartnerTenantId, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(relationshipId)) throw new ArgumentNullException(nameof(relationshipId));
        if (string.IsNullOrEmpty(solutionPartnerTenantId)) throw new ArgumentNullException(nameof(solutionPartnerTenantId));
        ct.ThrowIfCancellationRequested();

        // Here the federation segment comes before the escaped relationship id, unlike the other
        // relationship paths.
        var resource = $"{ApiVersionPrefix}/OrganizationRelationships/federation/{Uri.EscapeDataString(relationshipId)}";
        Logger.LogInformation($"Update Organization relationship standard federation data on {CombineUri(resource)}");
        // This PUT has no body; the partner tenant id travels as a query argument whose name comes
        // from nameof, solutionPartnerTenantId.
        var request = (await AddAuthenticationAndHeaders(Client.PutAsync(resource), ct))
            .WithArgument("accessLevel", accessLevel)
            .WithArgument(nameof(solutionPartnerTenantId), solutionPartnerTenantId)
            .WithCancellationToken(ct);

        var result = await request.As<OrganizationRelationshipModel>();
        return result;
    }

    /// <summary>
    /// Uses the same 404-to-false and EnsureSuccessStatusCode handling as the exchange rate delete,
    /// applied to the relationship path.
    /// </summary>
    async Task<bool> ISubjectManagerClientOrganizationRelationshipEndpoint.DeleteOrganizationRelationshipAsync(DataAccessLevel accessLevel, string relationshipId, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(relationshipId)) throw new ArgumentNullException(nameof(relationshipId));
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/OrganizationRelationships/{Uri.EscapeDataString(relationshipId)}";
        Logger.LogInformation($"Deleting Organization relationship on {CombineUri(resource)}");
        var request = (await AddAuthenticationAndHeaders(Client.DeleteAsync(resource), ct))
            .WithOptions(true)
            .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);

        var result = await request.AsMessage();

        if (result.StatusCode == HttpStatusCode.NotFound) return false;

        result.EnsureSuccessStatusCode();
        return true;
    }

}
