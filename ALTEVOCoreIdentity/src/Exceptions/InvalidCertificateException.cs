/*
 * Authentication failure for a rejected certificate. It always carries the localized
 * InvalidCertificate message and adds no state of its own to serialization.
 */
using ALTEVO.Core.Identity.Resources;
using System.Runtime.Serialization;
using System.Security.Authentication;

namespace ALTEVO.Core.Identity.Exceptions;

[Serializable]
public class InvalidCertificateException : AuthenticationException
{
    public InvalidCertificateException()
        : base(string.Format(Messages.InvalidCertificate))
    {
    }

    public InvalidCertificateException(string claimType, Exception innerException)
        : base(string.Format(Messages.InvalidCertificate), innerException)
    {
    }

    [Obsolete("https://github.com/dotnet/docs/issues/34893", DiagnosticId = "SYSLIB0051")]
    protected InvalidCertificateException(SerializationInfo info, StreamingContext context) : base(info, context)
    {
    }

    [Obsolete("https://github.com/dotnet/docs/issues/34893", DiagnosticId = "SYSLIB0051")]
    [System.Security.SecurityCritical]
    public override void GetObjectData(SerializationInfo info, StreamingContext context)
    {
        // Adds nothing beyond the base data because the type stores no fields of its own.
        base.GetObjectData(info, context);
    }
}
