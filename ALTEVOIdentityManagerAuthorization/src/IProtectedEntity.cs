/*
 * Entity that document permissions can flag as protected; both marking methods return whether the
 * flag actually changed.
 */
using System.Security.Claims;
using ALTEVO.Core.Domain;

namespace ALTEVO.IdentityManager.Authorization;

public interface IProtectedEntity : IEntity
{
    string ApplicationCode { get; }
    string DocumentId { get; }
    bool Protected { get; }
    IList<DocumentPermission> Permissions { get; }
    bool MarkAsProtected(ClaimsPrincipal user, IList<DocumentPermission>? permissions = null);
    bool MarkAsUnprotected(ClaimsPrincipal user);
}
