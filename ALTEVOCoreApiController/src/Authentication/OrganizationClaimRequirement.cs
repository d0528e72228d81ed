/*
 * Authorization requirement that fails when the principal carries the unauthorized marker claim
 * added by RequestOrganizationClaimTransformationHandler, and succeeds otherwise. The outcome
 * therefore depends on that claims transformation having already run on the principal.
 */
using ALTEVO.Core.Identity;
using Microsoft.AspNetCore.Authorization;
using Microsoft.Extensions.Logging;
using System.Security.Claims;

namespace ALTEVO.Core.ApiController.Authentication;

public class OrganizationClaimRequirement : IAuthorizationRequirement
{
}

public class OrganizationClaimRequirementHandler : AuthorizationHandler<OrganizationClaimRequirement>
{
    private ILogger Logger { get; }
    public OrganizationClaimRequirementHandler(ILoggerFactory loggerFactory)
    {
        Logger = loggerFactory?.CreateLogger(typeof(OrganizationClaimRequirementHandler).FullName);
    }

    protected override Task HandleRequirementAsync(AuthorizationHandlerContext context, OrganizationClaimRequirement requirement)
    {
        // Only the presence of the claim type is checked, and its value is not read.
        if (context.User.Claims.FindClaim(RequestOrganizationClaimTransformationHandler.RequestOrgUnauthorized) != null)
        {
            Logger.LogError("UNAUTHORIZED: Request contains unauthorized selected organization");
            context.Fail();
        }
        else
        {
            context.Succeed(requirement);
        }

        return Task.CompletedTask;
    }
}
