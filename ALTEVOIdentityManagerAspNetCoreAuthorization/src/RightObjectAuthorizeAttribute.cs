/*
 * Lets a controller or action demand a rights-object permission by encoding it in the Policy name,
 * which RightObjectAuthorizationPolicyProvider decodes back into a requirement.
 */
using ALTEVO.Core.Identity.Authorization;
using Microsoft.AspNetCore.Authorization;
using System;
using System.Runtime.CompilerServices;

namespace ALTEVO.IdentityManager.AspNetCore.Authorization;

[AttributeUsage(AttributeTargets.Class | AttributeTargets.Method, AllowMultiple = true, Inherited = true)]
public class RightObjectAuthorizeAttribute : AuthorizeAttribute
{
    internal static readonly string RightObjectPolicyPrefix = "RighObjectPolicy_";

    public string ApplicationCode { get; set; }
    public string RightObjectCode { get; set; }
    public Permission Permission { get; set; }

    public RightObjectAuthorizeAttribute(string applicationCode, string rightObjectCode, Permission permission)
    {
        ApplicationCode = applicationCode;
        RightObjectCode = rightObjectCode;
        Permission = permission;

        RightObjectRequirement requirement = new RightObjectRequirement(applicationCode, rightObjectCode, permission);
        // Policy is fixed here, so changing the properties afterwards does not change what is
        // checked. Multiple instances are combined by ASP.NET Core, and all must pass.
        Policy = $"{RightObjectPolicyPrefix}{requirement.ToJson()}";
    }
}
