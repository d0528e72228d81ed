/*
 * Scoped holder through which consumers read the user rebuilt by RuntimeContextConsumeFilter,
 * together with the message security code decoded alongside it. Both are kept in one
 * RequestSecurityContext inside the shared ScopedContextHolder: the principal as its user, and the
 * code under the MessageSecurityCode key of its endpoint data.
 */
using System.Collections.Generic;
using System.Security.Claims;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Identity.Contexts;
using MassTransit;
using Microsoft.Extensions.DependencyInjection;

namespace ALTEVO.Core.Messaging
{
    internal class IdentityUserHolder : IIdentityUserAccessor
    {
        internal IdentityUserHolder(ScopedContextHolder<IRequestSecurityContext> scopedContextHolder)
        {
            this.ScopedContextHolder = scopedContextHolder;
        }

        ScopedContextHolder<IRequestSecurityContext> ScopedContextHolder { get; }
        public ClaimsPrincipal User => this.ScopedContextHolder.Context?.User;
        /// <summary>
        /// Null when no context has been set or when the key is absent from its endpoint data.
        /// </summary>
        public string MessageSecurityCode => this.ScopedContextHolder.Context?.EndpointData is { } endpointData && endpointData.TryGetValue("MessageSecurityCode", out var value)  ? value.ToString() : null;

        internal void SetSecurityContextAndMessageCode(ClaimsPrincipal claimsPrincipal, string messageSecurityCode)
        {
            var endpointData = new Dictionary<string, object>
            {
                { "MessageSecurityCode", messageSecurityCode }
            };
            // Each call replaces the whole context, so the user and code are always set together.
            this.ScopedContextHolder.Context = new RequestSecurityContext(claimsPrincipal, endpointData);
        }
    }
}
