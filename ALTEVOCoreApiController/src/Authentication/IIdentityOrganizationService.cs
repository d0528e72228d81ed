/*
 * Declares an asynchronous check of organization requirements for an HTTP request that returns the
 * requirements it accepts.
 */
using Microsoft.AspNetCore.Http;

namespace ALTEVO.Core.ApiController.Authentication;

public interface IIdentityOrganizationService
{
    Task<List<OrganizationAuthorizationRequirement>> AuthorizeRequestOrganizationAsync(HttpContext httpContext, List<OrganizationAuthorizationRequirement> requirements, CancellationToken ct);
}
