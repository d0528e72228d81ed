/*
 * Wraps the identity provider's message broker user endpoints: fetching, deleting and creating a
 * user, and resetting its secret. Each user is addressed by an escaped user name under the
 * versioned MessageBroker path. Every method first rejects an empty name, checks cancellation and
 * logs the full URI. It then awaits AddAuthenticationAndHeaders on the request before attaching
 * not-found options and the token. Results go through the shared helpers GetSingleResultAsync and
 * GetDeleteResultAsync, except creation, which deserializes the body directly.
 */
using ALTEVO.IdentityProvider.Contracts.MessageBroker;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;
using System;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.IdentityProvider.Connector
{
    public partial class IdentityProviderClient
    {
        public async Task<MessageBrokerManagementUserModel?> GetMessageBrokerUserAsync(string userName, bool acceptNotFound = true, CancellationToken ct = default)
        {
            // An empty name also throws ArgumentNullException, so the path never ends in an empty
            // user segment.
            if (string.IsNullOrEmpty(userName)) throw new ArgumentNullException(nameof(userName));
            ct.ThrowIfCancellationRequested();
            // EscapeDataString keeps the name as one path segment, so "a b/c" becomes "a%20b%2Fc"
            // rather than adding a level.
            var path = $"{ApiVersionPrefix}/MessageBroker/{Uri.EscapeDataString(userName)}";

            Logger.LogDebug("Get data from {path}", CombineUri(path));
            // acceptNotFound is both set on the request and passed to the result helper, so when
            // true a 404 reaches the helper as a response instead of being raised by the HTTP
            // client.
            var request = await AddAuthenticationAndHeaders(Client.GetAsync(path), ct)
                .WithOptions(new RequestOptions() { AcceptNotFound = acceptNotFound })
                .WithCancellationToken(ct);

            return await GetSingleResultAsync<MessageBrokerManagementUserModel?>(request, acceptNotFound, ct);
        }
        public async Task<bool> DeleteMessageBrokerUserAsync(string userName, CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(userName)) throw new ArgumentNullException(nameof(userName));
            ct.ThrowIfCancellationRequested();
            var path = $"{ApiVersionPrefix}/MessageBroker/{Uri.EscapeDataString(userName)}";

            Logger.LogDebug("Delete data from {path}", CombineUri(path));
            // AcceptNotFound is fixed to false here, so a 404 on delete is raised by the client as
            // an error rather than returned as a result.
            var request = await AddAuthenticationAndHeaders(Client.DeleteAsync(path), ct)
                .WithOptions(new RequestOptions() { AcceptNotFound = false })
                .WithCancellationToken(ct);

            return await GetDeleteResultAsync(request, ct);
        }
        public async Task<MessageBrokerManagementUserModelCreateResult> CreateMessageBrokerUserAsync(string userName, CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(userName)) throw new ArgumentNullException(nameof(userName));
            ct.ThrowIfCancellationRequested();
            var path = $"{ApiVersionPrefix}/MessageBroker/{Uri.EscapeDataString(userName)}";

            Logger.LogDebug("Create data to {path}", CombineUri(path));
            var request = await AddAuthenticationAndHeaders(Client.PostAsync(path), ct)
                .WithOptions(new RequestOptions() { AcceptNotFound = false })
                .WithCancellationToken(ct);

            // Unlike the other calls, the body is read directly with As, so the result is
            // non-nullable and no not-found handling applies.
            return await request.As<MessageBrokerManagementUserModelCreateResult>();
        }

        public async Task<MessageBrokerManagementUserModelCreateResult?> ResetMessageBrokerUserSecretAsync(string userName, bool acceptNotFound = true, CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(userName)) throw new ArgumentNullException(nameof(userName));
            ct.ThrowIfCancellationRequested();
            // Same user segment as the other calls with a ResetSecret suffix, sent as a POST with
            // no body.
            var path = $"{ApiVersionPrefix}/MessageBroker/{Uri.EscapeDataString(userName)}/ResetSecret";

            Logger.LogDebug("Create data to {path}", CombineUri(path));
            var request = await AddAuthenticationAndHeaders(Client.PostAsync(path), ct)
                .WithOptions(new RequestOptions() { AcceptNotFound = acceptNotFound })
                .WithCancellationToken(ct);

            // Returns the same result type as creation, but nullable, since a 404 may be accepted
            // when acceptNotFound is true.
            return await GetSingleResultAsync<MessageBrokerManagementUserModelCreateResult?>(request, acceptNotFound, ct);
        }
    }
}
