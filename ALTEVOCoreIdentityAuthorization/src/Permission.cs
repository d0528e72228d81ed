/*
 * Lists single permission kinds, each a distinct bit value shared with RequiredPermissions.
 */
namespace ALTEVO.Core.Identity.Authorization
{
    public enum Permission
    {
        Create = 0x0001,
        Read = 0x0002,
        Update = 0x0004,
        Delete = 0x0008,
        Execute = 0x0010,
        APICall = 0x0020
    }
}
