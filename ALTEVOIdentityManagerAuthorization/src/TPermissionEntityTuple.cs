global using TPermissionEntityTuple = (ALTEVO.IdentityManager.Authorization.IProtectedEntity Entity, string Id);

namespace ALTEVO.IdentityManager.Authorization;
