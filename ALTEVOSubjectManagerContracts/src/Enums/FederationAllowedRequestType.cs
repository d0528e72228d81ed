/*
 * Bit flags for allowed request kinds; All equals Interactive | Noninteractive, since 1 | 2 = 3.
 */
using System;

namespace ALTEVO.SubjectManager.Contracts.Enums
{
    [Flags]
    public enum FederationAllowedRequestType
    {
        Interactive = 1,
        Noninteractive = 2,
        All = 3,
    }
}
