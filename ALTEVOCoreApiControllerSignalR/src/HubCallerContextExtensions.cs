/*
 * Resolves IRuntimeContext for a hub call from the services of its underlying HTTP request.
 */
using System;
using ALTEVO.Core.Identity;
using Microsoft.AspNetCore.SignalR;
using Microsoft.Extensions.DependencyInjection;

namespace ALTEVO.Core.ApiController.SignalR
{
    public static class HubCallerContextExtensions
    {
        public static IRuntimeContext GetRuntimeContext(this HubCallerContext context)
        {
            var httpContext = context.GetHttpContext();

            // Without an HTTP context there are no request services to resolve from, so this
            // throws.
            if (httpContext == null)
            {
                throw new NotSupportedException(
                    $"{nameof(IRuntimeContext)} can only be obtained if HttpContext exists.");
            }

            return httpContext.RequestServices.GetRequiredService<IRuntimeContext>();
        }
    }
}
