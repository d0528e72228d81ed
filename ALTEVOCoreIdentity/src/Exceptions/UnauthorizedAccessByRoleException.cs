/*
 * Access-denied failure for a user lacking a role. The role code fills the localized
 * UnauthorizedAccessByRole message and is kept as a property, and it is written to and read from
 * legacy serialization data under the key "RoleCode".
 */
using ALTEVO.Core.Identity.Resources;
using System.Runtime.Serialization;

namespace ALTEVO.Core.Identity.Exceptions;

[Serializable]
public class UnauthorizedAccessByRoleException : UnauthorizedAccessException
{
    public string RoleCode { get; private set; }

    public UnauthorizedAccessByRoleException(string roleCode)
        : base(string.Format(Messages.UnauthorizedAccessByRole, roleCode))
    {
        RoleCode = roleCode;
    }

    public UnauthorizedAccessByRoleException(string roleCode, Exception inner)
        : base(string.Format(Messages.UnauthorizedAccessByRole, roleCode), inner)
    {
        RoleCode = roleCode;
    }

    [Obsolete("https://github.com/dotnet/docs/issues/34893", DiagnosticId = "SYSLIB0051")]
    protected UnauthorizedAccessByRoleException(SerializationInfo info, StreamingContext context) : base(info, context)
    {
        RoleCode = info.GetString("RoleCode")!;
    }

    [Obsolete("https://github.com/dotnet/docs/issues/34893", DiagnosticId = "SYSLIB0051")]
    [System.Security.SecurityCritical]
    public override void GetObjectData(SerializationInfo info, StreamingContext context)
    {
        base.GetObjectData(info, context);
        // Must stay paired with the key that the serialization constructor reads.
        info.AddValue("RoleCode", RoleCode);
    }
}
