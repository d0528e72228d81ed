/*
 * Holds the principal used for auditing and derives its user name, preferring the identity name
 * over the name claim.
 */
using System.Security.Claims;

namespace ALTEVO.Core.Persistence.Audit;

public class AuditScope : IAuditScope
{
    /// <summary>
    /// This is needed because of a limitation from aspnet-identity
    /// </summary>
    public string GetUserName()
    {
        if (User == null)
        {
            return null;
        }

        if (!string.IsNullOrEmpty(User.Identity.Name))
        {
            return User.Identity.Name;
        }

        // An empty identity name falls back to this claim, and a missing claim yields null.
        var claimName = User.FindFirst("http://schemas.xmlsoap.org/ws/2005/05/identity/claims/name");
        return claimName?.Value;
    }

    public ClaimsPrincipal User { get; set; }
}
