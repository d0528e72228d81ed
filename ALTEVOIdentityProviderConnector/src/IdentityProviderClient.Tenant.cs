/*
 * Queries and creates tenants on the identity provider. One call checks whether an owner
 * organization code exists; the other posts a new tenant model to the version-2 tenants endpoint.
 * Both authenticate the request before attaching options and the cancellation token. Creation
 * turns a client API error into an exception whose message is the response body text.
 */
using ALTEVO.IdentityProvider.Contracts;
using ALTEVO.IdentityProvider.Contracts.Tenant;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;
using System;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.IdentityProvider.Connector
{
    public partial class IdentityProviderClient
    {
        public async Task<bool> ExistsOwnerOrganizationAsync(string code, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();
            // The code is escaped so it stays a single path segment.
            string endpoint = $"{ApiVersionPrefix}/Tenants/CheckTenantOwnerOrganization/{Uri.EscapeDataString(code)}";

            Logger.LogInformation("Get data from service {baseUrl} endpoint {endpoint}", Client.BaseClient.BaseAddress, endpoint);
            IRequest request = await AddAuthenticationAndHeaders(Client.GetAsync(endpoint), ct)
                .WithOptions(new RequestOptions() { AcceptNotFound = true })
                .WithCancellationToken(ct);

            // With AcceptNotFound set to true, a 404 comes back as a response here instead of an
            // exception, which lets the switch below map it to false.
            var response = await request.AsResponse();

            // Only 404 means absent; any other success status counts as present, while a failing
            // status throws.
            return response.Status switch
            {
                System.Net.HttpStatusCode.NotFound => false,
                _ => response.Message.EnsureSuccessStatusCode() is not null,// .NoContent
            };
        }

        public async Task<TenantModel2> CreateTenantAsync(TenantModelCreate2 model, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();
            // Uses ApiVersion2Prefix, unlike the other calls, which use ApiVersionPrefix.
            var path = $"{ApiVersion2Prefix}/Tenants";

            Logger.LogDebug("Create new tenant to {path}", CombineUri(path));
            try
            {
                // The model is sent as the POST body.
                var request = await AddAuthenticationAndHeaders(Client.PostAsync(path,model), ct)
                    .WithOptions(new RequestOptions() { AcceptNotFound = false })
                    .WithCancellationToken(ct);

                return await request.As<TenantModel2>();
            }
            catch (ApiException ex)
            {
                string body;
                // If reading the error body itself fails, the original ApiException is thrown
                // instead.
                try
                {
                    body = await ex.Response.AsString();
                }
                catch
                {
                    throw ex;
                }
                // The server's error text becomes the message of a plain Exception, so callers
                // catch Exception here rather than ApiException.
                throw new System.Exception(body);
            }
        }
    }
}
