/*
 * Describes how the endpoint-rights middleware treats a controller or action: whether rights are
 * checked at all, and which query parameter, if any, picks the data access level. It also sets the
 * fallback level used when that parameter is absent.
 */
using ALTEVO.Core.Multitenancy.Contracts;
using System;

namespace ALTEVO.IdentityManager.AspNetCore.Authorization;

[AttributeUsage(AttributeTargets.Class | AttributeTargets.Method, AllowMultiple = false, Inherited = false)]
public class ApiAuthorizeAttribute : Attribute
{
    public bool EnableApiAuthorize { get; protected set; }
    public DataAccessLevel DefaultAuthorizationAccessLevel { get; protected set; } = DataAccessLevel.ReadOnly;
    public string DataAccessLevelParameterName { get; protected set; }
    /// <summary>
    /// At most one instance applies per method or class, and base classes are not searched.
    /// </summary>
    public ApiAuthorizeAttribute(bool enableApiAuthorize = true, DataAccessLevel defaultAuthorizationAccessLevel = DataAccessLevel.ReadOnly, string dataAccessLevelParameterName = null)
    {
        EnableApiAuthorize = enableApiAuthorize;
        DefaultAuthorizationAccessLevel = defaultAuthorizationAccessLevel;
        DataAccessLevelParameterName = dataAccessLevelParameterName;
    }
}
