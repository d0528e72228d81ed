/*
 * Wires identity propagation into MassTransit pipelines. On the consume side it installs the
 * filter that rebuilds the user from headers. On the send side it writes the user's claim headers
 * and a fresh security code onto outgoing request headers.
 */
using MassTransit;
using System.Security.Claims;
using ALTEVO.Core.Messaging.Filters;
using System.Text.Json;
using ALTEVO.Core.Serialization.Configuration;

namespace ALTEVO.Core.Messaging.Extensions
{
    public static class MessagingMiddlewareConfiguratorExtensions
    {
        public static void UseIdentity(this IPipeConfigurator<ConsumeContext> configurator)
        {
            configurator.UseFilter(new RuntimeContextConsumeFilter());
        }

        public static void SetIdentity<T>(this RequestHandle<T> requestHandle, ClaimsPrincipal user) where T : class
        {
            // UseExecute runs the callback against the request's send context, so the headers are
            // written when the request is sent.
            requestHandle.UseExecute(x => x.Headers.SetIdentity(user));
        }

        public static void SetIdentity(this SendHeaders headers,  System.Security.Claims.ClaimsPrincipal user)
        {
            RuntimeContextSendFilter.SetUserIdentityHeaders(headers, user);

            // The code comes from the static generator, so this path needs no injected security
            // service or DI scope.
            headers.Set("X-MessageSecurityCode", MessagingSecurityService.CreateSignature());
        }
    }
}
