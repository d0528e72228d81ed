/*
 * Satisfies a RightObjectRequirement by passing its application code, rights object code and
 * permission to the platform authorization service for the current request's user. The service
 * signals denial by throwing UnauthorizedAccessException, which becomes a false result; any other
 * exception escapes the handler.
 */
using ALTEVO.Core.Identity.Authorization;
using Microsoft.AspNetCore.Authorization;
using Microsoft.AspNetCore.Http;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Logging;
using System.Security.Claims;
using System.Threading.Tasks;

namespace ALTEVO.IdentityManager.AspNetCore.Authorization;

public class RightObjectAuthorizationHandler : AuthorizationHandler<RightObjectRequirement>
{
    private readonly ILogger<RightObjectAuthorizationHandler> _logger;
    private readonly IHttpContextAccessor _httpContextAccessor;

    public RightObjectAuthorizationHandler(ILogger<RightObjectAuthorizationHandler> logger,
                                           IHttpContextAccessor httpContextAccessor)
    {
        _logger = logger;
        _httpContextAccessor = httpContextAccessor;
    }

    protected override async Task HandleRequirementAsync(AuthorizationHandlerContext context, RightObjectRequirement requirement)
    {
        _logger.LogDebug($"Evaluating authorization requirement to IDM right object {requirement.RightObjectCode} in group {requirement.ApplicationCode} and {requirement.Permission} permission.");

        // A false result calls Fail, and ASP.NET Core then fails the whole authorization even if
        // other handlers succeed.
        bool isRequirementSatisfied = await CheckRightAsync(requirement);
        if (isRequirementSatisfied)
        {
            context.Succeed(requirement);
        }
        else
        {
            _logger.LogWarning($"Current user's identity does not satisfy requirement: IDM right object {requirement.RightObjectCode} in group {requirement.ApplicationCode} and {requirement.Permission} permission.");
            context.Fail();
        }
    }

    private async Task<bool> CheckRightAsync(RightObjectRequirement requirement)
    {
        // The user is read through the accessor rather than from AuthorizationHandlerContext.User;
        // unauthenticated users are denied without calling the service.
        ClaimsPrincipal user = _httpContextAccessor.HttpContext.User;
        if (!user.Identity.IsAuthenticated)
        {
            return false;
        }
        try
        {
            // Resolved from RequestServices on each call, so the service instance scoped to the
            // current request is used.
            IPlatformAuthorizationService authService = _httpContextAccessor.HttpContext.RequestServices.GetRequiredService<IPlatformAuthorizationService>();
            await authService.AuthorizeAsync(new RightObjectAuthorizationRequirement()
            {
                ApplicationCode = requirement.ApplicationCode,
                RightObjectCode = requirement.RightObjectCode,
                Permission = requirement.Permission
            });
            return true;
        }
        catch (System.UnauthorizedAccessException)
        {
            return false;
        }
    }
}
