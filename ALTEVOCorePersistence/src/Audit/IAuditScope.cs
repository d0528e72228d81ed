/*
 * Exposes the current principal and a user name resolved from it.
 */
using System.Security.Claims;

namespace ALTEVO.Core.Persistence.Audit;

public interface IAuditScope
{
    ClaimsPrincipal User { get; }
    
    string GetUserName();
}
