/*
 * Holds the same bit values as a combinable flag set, e.g. Read | Update gives 0x0006.
 */
using System;

namespace ALTEVO.Core.Identity.Authorization
{
    [Flags]
    public enum RequiredPermissions
    {
        Create = 0x0001,
        Read = 0x0002,
        Update = 0x0004,
        Delete = 0x0008,
        Execute = 0x0010,
        APICall = 0x0020
    }
}
