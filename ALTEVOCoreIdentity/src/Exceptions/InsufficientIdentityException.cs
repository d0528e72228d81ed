/*
 * Authentication failure raised when an identity lacks a required claim. It keeps the claim type,
 * formats it into the localized InsufficientIdentity message, and carries it through legacy binary
 * serialization under the key "ClaimType".
 */
using ALTEVO.Core.Identity.Resources;
using System.Runtime.Serialization;
using System.Security.Authentication;

namespace ALTEVO.Core.Identity.Exceptions;

[Serializable]
public class InsufficientIdentityException : AuthenticationException
{
    public string ClaimType { get; private set; }

    public InsufficientIdentityException(string claimType)
        : base(string.Format(Messages.InsufficientIdentity, claimType))
    {
        ClaimType = claimType;
    }

    public InsufficientIdentityException(string claimType, Exception innerException)
        : base(string.Format(Messages.InsufficientIdentity, claimType), innerException)
    {
        ClaimType = claimType;
    }

    [Obsolete("https://github.com/dotnet/docs/issues/34893", DiagnosticId = "SYSLIB0051")]
    protected InsufficientIdentityException(SerializationInfo info, StreamingContext context) : base(info, context)
    {
        // Reads back the value that GetObjectData stored under the same key, so renaming one key
        // without the other breaks round-tripping.
        ClaimType = info.GetString("ClaimType")!;
    }

    [Obsolete("https://github.com/dotnet/docs/issues/34893", DiagnosticId = "SYSLIB0051")]
    [System.Security.SecurityCritical]
    public override void GetObjectData(SerializationInfo info, StreamingContext context)
    {
        base.GetObjectData(info, context);
        info.AddValue("ClaimType", ClaimType);
    }
}
