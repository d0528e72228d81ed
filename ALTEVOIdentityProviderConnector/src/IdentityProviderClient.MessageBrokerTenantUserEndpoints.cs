/*
 * Calls the identity provider's message broker, tenant and user HTTP endpoints, with each
 * operation written as an explicit implementation of one of the client's endpoint interfaces. Each
 * method checks the cancellation token (and usually its identifier argument), then builds a
 * relative resource under ApiVersionPrefix or ApiVersion2Prefix with path segments escaped by
 * Uri.EscapeDataString, and logs the target. It then creates the fluent request on Client, awaits
 * AddAuthenticationAndHeaders on it, and chains WithOptions and WithCancellationToken. The
 * response is read in one of three ways: deserialized with As<T>, passed to the shared helpers
 * GetSingleResultAsync or GetDeleteResultAsync, or judged by its raw status code.
 */
using System;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Threading.Tasks;
using ALTEVO.Core.ApiConnector;
using ALTEVO.IdentityProvider.Connector.Options;
using Pathoschild.Http.Client;
using Microsoft.Extensions.Logging;
using System.Threading;
using ALTEVO.IdentityProvider.Contracts;
using ALTEVO.IdentityProvider.Contracts.Client;

using BaseEntityFilter = ALTEVO.Core.Domain.Contracts.BaseEntityFilter;
using ALTEVO.IdentityProvider.Contracts.MessageBroker;
using ALTEVO.IdentityProvider.Contracts.Tenant;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityProvider.Contracts.Filters;

namespace ALTEVO.IdentityProvider.Connector;
public partial class IdentityProviderClient : SecuredApiClientBase<IdentityProviderClientOptions, IConnectorTokenProvider>, IIdentityProviderClient, IIdentityProviderClientClientsEndpoint, IIdentityProviderClientMessageBrokerEndpoint, IIdentityProviderClientUserEndpoint, IIdentityProviderClientTenantEndpoint
{

    /// <summary>
    /// Sends a bodiless POST to MessageBroker/{userName}, the same path that delete and lookup use,
    /// so only the HTTP verb selects the operation; a name such as "a b" is sent as "a%20b" because
    /// of the escaping.
    /// </summary>
    async Task<MessageBrokerManagementUserModelCreateResult> IIdentityProviderClientMessageBrokerEndpoint.CreateUserAsync(string userName, CancellationToken ct)
    {

        // IsNullOrEmpty also rejects "", so an empty name throws ArgumentNullException the same
        // way a null name does.
        if (string.IsNullOrEmpty(userName))
        {
            throw new ArgumentNullException(nameof(userName));
        }

        // Checked before any request is built, so an already cancelled token throws
        // OperationCanceledException without contacting the server.
        ct.ThrowIfCancellationRequested();


        var resource = $"{ApiVersionPrefix}/MessageBroker/{Uri.EscapeDataString(userName)}";

        Logger.LogDebug($"Create data to {CombineUri(resource)}");


        var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource), ct))
               .WithOptions(false)
               .WithCancellationToken(ct);

        // The response body is deserialized into the create-result type that
        // ResetMessageBrokerSecretAsync also returns.
        return await request.As<MessageBrokerManagementUserModelCreateResult>();
    }

    /// <summary>
    /// Uses the same path as CreateUserAsync with DELETE and leaves the mapping of the response to
    /// a bool to GetDeleteResultAsync.
    /// </summary>
    async Task<bool> IIdentityProviderClientMessageBrokerEndpoint.DeleteUserAsync(string userName, CancellationToken ct)
    {

        if (string.IsNullOrEmpty(userName))
        {
            throw new ArgumentNullException(nameof(userName));
        }

        ct.ThrowIfCancellationRequested();


        var resource = $"{ApiVersionPrefix}/MessageBroker/{Uri.EscapeDataString(userName)}";

        Logger.LogDebug($"Delete data from {CombineUri(resource)}");


        var request = (await AddAuthenticationAndHeaders(Client.DeleteAsync(resource), ct))
               .WithOptions(false)
                .WithCancellationToken(ct);

        return await this.GetDeleteResultAsync(request, ct);

    }

    /// <summary>
    /// acceptNotFound is passed both to WithOptions and to GetSingleResultAsync, so the request
    /// setup and the result helper get the same not-found setting.
    /// </summary>
    async Task<MessageBrokerManagementUserModel> IIdentityProviderClientMessageBrokerEndpoint.GetUserByUserName(string userName, bool acceptNotFound, CancellationToken ct)
    {

        if (string.IsNullOrEmpty(userName))
        {
            throw new ArgumentNullException(nameof(userName));
        }

        ct.ThrowIfCancellationRequested();


        var resource = $"{ApiVersionPrefix}/MessageBroker/{Uri.EscapeDataString(userName)}";

        Logger.LogDebug($"Get data from {CombineUri(resource)}");


        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
               .WithOptions(acceptNotFound)
                .WithCancellationToken(ct);

        return await GetSingleResultAsync<MessageBrokerManagementUserModel>(request, acceptNotFound, ct);
    }

    /// <summary>
    /// POSTs without a body to the ResetSecret sub-path of the user resource and forwards
    /// acceptNotFound to both WithOptions and GetSingleResultAsync, the same way the user lookup
    /// does.
    /// </summary>
    async Task<MessageBrokerManagementUserModelCreateResult> IIdentityProviderClientMessageBrokerEndpoint.ResetMessageBrokerSecretAsync(string userName, bool acceptNotFound, CancellationToken ct)
    {

        if (string.IsNullOrEmpty(userName))
        {
            throw new ArgumentNullException(nameof(userName));
        }

        ct.ThrowIfCancellationRequested();


        var resource = $"{ApiVersionPrefix}/MessageBroker/{Uri.EscapeDataString(userName)}/ResetSecret";

        Logger.LogDebug($"Create data to {CombineUri(resource)}");


        var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource), ct))
               .WithOptions(acceptNotFound)
               .WithCancellationToken(ct);

        return await this.GetSingleResultAsync<MessageBrokerManagementUserModelCreateResult>(request, acceptNotFound, ct);

    }

    /// <summary>
    /// code is not checked first; a null code makes Uri.EscapeDataString throw
    /// ArgumentNullException while the path is being built.
    /// </summary>
    async Task<bool> IIdentityProviderClientTenantEndpoint.CheckTenantOwnerOrganizationAsync(string code, CancellationToken ct)
    {


        ct.ThrowIfCancellationRequested();


        var resource = $"{ApiVersionPrefix}/Tenants/CheckTenantOwnerOrganization/{Uri.EscapeDataString(code)}";

        // Logs at Information level with the client's base address and the relative resource,
        // unlike the other methods, which log the combined URI at Debug level.
        Logger.LogInformation($"Get data from service {Client.BaseClient.BaseAddress} endpoint {resource}");

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
               .WithOptions(true)
               .WithCancellationToken(ct);


        var response = await request.AsResponse();

        // A NotFound status is the only answer read as "not owned"; NoContent and every other
        // success status count as true, while a failing status throws. WithOptions(true) is passed so a 404 arrives as
        // a response to inspect instead of surfacing as an exception.
        switch (response.Status)
        {
            case System.Net.HttpStatusCode.NotFound:
                {
                    return false;
                }
            case System.Net.HttpStatusCode.NoContent:
            default:
                {
                    response.Message.EnsureSuccessStatusCode();
                    return true;
                }
        }

    }

    /// <summary>
    /// POSTs the model as the request body to the version-2 Tenants collection and returns the
    /// tenant that the server sends back.
    /// </summary>
    async Task<TenantModel2> IIdentityProviderClientTenantEndpoint.CreateTenantAsync(TenantModelCreate2 model,
                                               CancellationToken ct)
    {

        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersion2Prefix}/Tenants";

        Logger.LogDebug($"Create new tenant to {CombineUri(resource)}");

        // An ApiException from the request or from deserialization is caught so the server's
        // response text can be surfaced.
        try
        {
            var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource, model), ct))
                .WithOptions(false)
                .WithCancellationToken(ct);

            return await request.As<TenantModel2>();
        }
        catch (ApiException e)
        {
            string responseContent;

            try
            {
                // Reading the error body can itself fail; in that case the original ApiException
                // is thrown instead.
                responseContent = await e.Response.AsString();
            }
            catch
            {
                throw e;
            }
         

            // The replacement is a plain Exception whose message is the raw response body, so
            // callers that catch ApiException will not catch it.
            throw new Exception(responseContent);
        }
    }

    /// <summary>
    /// Takes no null check; a null tenantId makes Uri.EscapeDataString throw before any request is
    /// made.
    /// </summary>
    async Task<bool> IIdentityProviderClientTenantEndpoint.DeleteTenantAsync(string tenantId,
                                        CancellationToken ct)
    {
       
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Tenants/{Uri.EscapeDataString(tenantId)}";
        Logger.LogDebug($"Create or update data to {CombineUri(resource)}");

        var request = (await AddAuthenticationAndHeaders(Client.DeleteAsync(resource), ct))
               .WithOptions(false)
               .WithCancellationToken(ct);

        var response = await request.AsResponse();

        // Only 204 NoContent counts as deleted; any other status that reaches this line, such as
        // 200 OK, yields false.
        return response.Status == System.Net.HttpStatusCode.NoContent;
    }

    /// <summary>
    /// Sends a bodiless PUT to the tenant's release sub-path and reads the response only for its
    /// side effects.
    /// </summary>
    async Task<bool> IIdentityProviderClientTenantEndpoint.ReleaseTenantAsync(string tenantId,
                                           CancellationToken ct)
    {
       
        ct.ThrowIfCancellationRequested();

         var resource = $"{ApiVersionPrefix}/Tenants/{Uri.EscapeDataString(tenantId)}/release";
        Logger.LogDebug($"Release request to {CombineUri(resource)}");

        var request = (await AddAuthenticationAndHeaders(Client.PutAsync(resource), ct))
               .WithOptions(false)
               .WithCancellationToken(ct);

        await request.AsResponse();

        // true is returned whenever AsResponse completes without throwing, whatever the status
        // code was.
        return true;
    }

    /// <summary>
    /// Both arguments are validated before cancellation is checked, then the model is sent as the
    /// PUT body and the server's updated tenant is returned.
    /// </summary>
    async Task<TenantModel2> IIdentityProviderClientTenantEndpoint.UpdateTenantAsync(string tenantId, TenantModel2 model,
                                           CancellationToken ct)
    {

        if (string.IsNullOrEmpty(tenantId)) { throw new ArgumentNullException(nameof(tenantId)); }
        if (model is null) { throw new ArgumentNullException(nameof(model)); }
       
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersion2Prefix}/Tenants/{Uri.EscapeDataString(tenantId)}";
        Logger.LogDebug($"Update data {CombineUri(resource)}");

        var request = (await AddAuthenticationAndHeaders(Client.PutAsync(resource, model), ct))
               .WithOptions(false)
               .WithCancellationToken(ct);

        return await request.As<TenantModel2>();
    }

    async Task<CollectionResult<TenantModel2>> IIdentityProviderClientTenantEndpoint.GetTenantsAsync(PagingFilter pagingFilter, CancellationToken ct)
    {

        ct.ThrowIfCancellationRequested();

      
        var resource = $"{ApiVersion2Prefix}/Tenants";

        Logger.LogDebug($"Get data {CombineUri(resource)}");


        // WithArguments turns the paging filter's properties into query-string parameters on the
        // GET.
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
               .WithOptions(false)
              .WithArguments(pagingFilter)
                .WithCancellationToken(ct);

        return await request.As<CollectionResult<TenantModel2>>();
    }

    async Task<CollectionResult<TenantModel2>> IIdentityProviderClientTenantEndpoint.GetTenantsAsync(TenantFilter tenantFilter, PagingFilter pagingFilter, CancellationToken ct)
    {
    
        ct.ThrowIfCancellationRequested();


        var resource = $"{ApiVersion2Prefix}/Tenants";

        Logger.LogDebug($"Get data {CombineUri(resource)}");

        // Both filter objects are added as query arguments on the same request, first the tenant
        // filter and then the paging filter.
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
               .WithOptions(false)
              .WithArguments(tenantFilter)
              .WithArguments(pagingFilter)
              .WithCancellationToken(ct);

        return await request.As<CollectionResult<TenantModel2>>();
    }


    /// <summary>
    /// Has no not-found handling of its own; the response is deserialized directly with
    /// As&lt;TenantModel2&gt;.
    /// </summary>
    async Task<TenantModel2> IIdentityProviderClientTenantEndpoint.GetTenantByIdAsync(string tenantId, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(tenantId))
        {
            throw new ArgumentNullException(nameof(tenantId));
        }

        ct.ThrowIfCancellationRequested();


        var resource = $"{ApiVersion2Prefix}/Tenants/{Uri.EscapeDataString(tenantId)}";

        Logger.LogDebug($"Get data {CombineUri(resource)}");


        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
               .WithOptions(false)
                .WithCancellationToken(ct);

        return await request.As<TenantModel2>();
    }


    /// <summary>
    /// acceptNotFound is passed only to GetSingleResultAsync, while WithOptions always receives
    /// false here, and baseEntityFilter is added as query arguments.
    /// </summary>
    async Task<TenantModel2> IIdentityProviderClientTenantEndpoint.GetTenantByIdAsync(string tenantId, bool acceptNotFound, BaseEntityFilter baseEntityFilter, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(tenantId))
        {
            throw new ArgumentNullException(nameof(tenantId));
        }

        ct.ThrowIfCancellationRequested();


        var resource = $"{ApiVersion2Prefix}/Tenants/{Uri.EscapeDataString(tenantId)}";

        Logger.LogDebug($"Get data {CombineUri(resource)}");


        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
               .WithOptions(false)
              .WithArguments(baseEntityFilter)
                .WithCancellationToken(ct);

        return await this.GetSingleResultAsync<TenantModel2>(request, acceptNotFound, ct);
    }


    async Task<TenantModel2> IIdentityProviderClientTenantEndpoint.MaintenanceAsync(string tenantId, CancellationToken ct)
    {

        if (string.IsNullOrEmpty(tenantId))
        {
            throw new ArgumentNullException(nameof(tenantId));
        }

        ct.ThrowIfCancellationRequested();

        //Maintenance
        var resource = $"{ApiVersion2Prefix}/Tenants/{Uri.EscapeDataString(tenantId)}/Maintenance";

        Logger.LogDebug($"Maintenance tenant data {CombineUri(resource)}");

        //just for Post method needed; create empty object
        var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource, new { }), ct))
               .WithOptions(false)
                .WithCancellationToken(ct);

        // The endpoint returns the tenant, which is deserialized into TenantModel2.
        return await request.As<TenantModel2>();
    }


    /// <summary>
    /// Unlike the tenant listings, query parameters are added one by one, named through nameof, so
    /// UserName, Email, FirstName, LastName, PersonId, Offset and Limit become the parameter names.
    /// </summary>
    async Task<CollectionResult<IdentityUserModelSummary>> IIdentityProviderClientUserEndpoint.GetUsersAsync(UserFilter userFilter,
                                                                                                    PagingFilter pagingFilter,
                                                                                                    CancellationToken ct)
    {


        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Users";
        Logger.LogDebug($"Retrieve data from {CombineUri(resource)}");



        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
               .WithOptions(false)
               .WithCancellationToken(ct);


        // A null filter adds none of its parameters, so a null userFilter with a paging filter of
        // Offset 20 and Limit 10 sends only Offset=20&Limit=10.
        if (userFilter is not null)
        {
            request = request.WithArgument(nameof(UserFilter.UserName), userFilter.UserName);
            request = request.WithArgument(nameof(UserFilter.Email), userFilter.Email);
            request = request.WithArgument(nameof(UserFilter.FirstName), userFilter.FirstName);
            request = request.WithArgument(nameof(UserFilter.LastName), userFilter.LastName);

            request = request.WithArgument(nameof(UserFilter.PersonId), userFilter.PersonId);

       
        }

        // Paging is handled the same way; a null pagingFilter adds no Offset or Limit.
        if (pagingFilter is not null)
        {
            request = request.WithArgument(nameof(PagingFilter.Offset), pagingFilter.Offset);
            request = request.WithArgument(nameof(PagingFilter.Limit), pagingFilter.Limit);
        }

           
        // The response body is deserialized as a collection of user summaries.
        return await request.As< CollectionResult<IdentityUserModelSummary>>();


    }

    /// <summary>
    /// POSTs the model to the user's SendWelcomeNotification sub-path without calling WithOptions
    /// or logging, and returns nothing on success.
    /// </summary>
    async Task IIdentityProviderClientUserEndpoint.SendWelcomeNotificationAsync(string userId, SendWelcomeNotificationModel model, CancellationToken ct)
    {

        ct.ThrowIfCancellationRequested();


        var resource = $"{ApiVersionPrefix}/Users/{Uri.EscapeDataString(userId)}/SendWelcomeNotification";

        var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource,model), ct))
               .WithCancellationToken(ct);

        // AsMessage yields the raw HttpResponseMessage, and EnsureSuccessStatusCode then throws
        // HttpRequestException for any non-2xx status.
        var response = await request.AsMessage();

        response.EnsureSuccessStatusCode();

    }


}
