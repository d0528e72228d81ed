/*
 * Under Flags, All (3) equals Account | Role; RoleMemberKind holds only single kinds.
 */
using System;

namespace ALTEVO.IdentityManager.Contracts
{
    [Flags]
    public enum RoleMemberFilterKind
    {
        Account = 1,
        Role = 2,
        All = 3
    }

    public enum RoleMemberKind 
    {
        Account = 1,
        Role = 2
    }
}
