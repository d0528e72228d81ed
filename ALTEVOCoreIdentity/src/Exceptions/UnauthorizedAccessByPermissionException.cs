/*
 * Access-denied failure for a missing permission on a right object within an application. The
 * three values fill the localized message's placeholders and stay available as properties. Through
 * legacy serialization, the two codes travel as strings and the permission travels as an int.
 */
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Identity.Resources;
using System.Runtime.Serialization;

namespace ALTEVO.Core.Identity.Exceptions;

[Serializable]
public class UnauthorizedAccessByPermissionException : UnauthorizedAccessException
{
    public string ApplicationCode { get; private set; }

    public string RightObjectCode { get; private set; }

    public Permission Permission { get; private set; }

    /// <summary>
    /// The Format call passes permission, rightObjectCode and applicationCode as {0}, {1} and {2},
    /// which is not the constructor's argument order for the last two.
    /// </summary>
    public UnauthorizedAccessByPermissionException(Permission permission, string rightObjectCode, string applicationCode)
        : base(string.Format(Messages.UnauthorizedAccessByPermission, permission, rightObjectCode, applicationCode))
    {
        ApplicationCode = applicationCode;
        RightObjectCode = rightObjectCode;
        Permission = permission;
    }

    public UnauthorizedAccessByPermissionException(Permission permission, string rightObjectCode, string applicationCode, Exception inner)
        : base(string.Format(Messages.UnauthorizedAccessByPermission, permission, rightObjectCode, applicationCode), inner)
    {
        ApplicationCode = applicationCode;
        RightObjectCode = rightObjectCode;
        Permission = permission;
    }

    [Obsolete("https://github.com/dotnet/docs/issues/34893", DiagnosticId = "SYSLIB0051")]
    protected UnauthorizedAccessByPermissionException(SerializationInfo info, StreamingContext context) : base(info, context)
    {
        ApplicationCode = info.GetString("ApplicationCode")!;
        RightObjectCode = info.GetString("RightObjectCode")!;
        // Converted back from the int that GetObjectData wrote under "Permission"; the two methods
        // must keep the same key and the same int form.
        Permission = (Permission)info.GetInt32("Permission");
    }

    [Obsolete("https://github.com/dotnet/docs/issues/34893", DiagnosticId = "SYSLIB0051")]
    [System.Security.SecurityCritical]
    public override void GetObjectData(SerializationInfo info, StreamingContext context)
    {
        base.GetObjectData(info, context);
        info.AddValue("ApplicationCode", ApplicationCode);
        info.AddValue("RightObjectCode", RightObjectCode);
        info.AddValue("Permission", (int)Permission);
    }
}
