/*
 * Exposes the user's claims principal and message security code; both may be null.
 */
using System.Security.Claims;

namespace ALTEVO.Core.Messaging;

public interface IIdentityUserAccessor
{
    ClaimsPrincipal? User { get; }

    string? MessageSecurityCode { get; }
}
