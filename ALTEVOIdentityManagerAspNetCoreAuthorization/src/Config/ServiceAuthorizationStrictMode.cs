/*
 * Strictness levels start at one, so an unset value of zero matches none.
 */
namespace ALTEVO.IdentityManager.AspNetCore.Authorization.Config;

public enum ServiceAuthorizationStrictMode
{
    Warning = 1,
    WarningWithCustomAuthLog = 2,
    Exception = 3,
}
