/*
 * Lists the grant types a client may use, as flags that can be combined.
 */
using System;

namespace ALTEVO.IdentityProvider.Contracts.Client;

[Flags]
public enum ClientModelGrantAccess
{
    Password = 1,
    /// <summary>
    /// Each value is its own bit, so combinations stay distinct: Password | AuthorizationCode = 1 +
    /// 4 = 5.
    /// </summary>
    ClientCredentials = 1 << 1,
    AuthorizationCode = 1 << 2,
    LoginBehalfOf = 1 << 3
}
