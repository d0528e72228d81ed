/*
 * Exception raised when a user lacks a required permission on a document, carrying the permission,
 * document id, entity name and application code both as properties and inside the message. It
 * derives from UnauthorizedAccessException and supports legacy formatter serialization by writing
 * and reading its four extra values alongside the base data.
 */
using System.Runtime.Serialization;
using System.Security;
using ALTEVO.Core.Identity.Authorization;

namespace ALTEVO.IdentityManager.Authorization.Exceptions;

[Serializable]
public class UnauthorizedAccessByDocumentPermissionException : UnauthorizedAccessException
{
    /// <summary>
    /// Placeholders 0 to 3 are filled in constructor argument order: permission, document id,
    /// entity name, application code.
    /// </summary>
    private const string ErrorMessage = "User doesn't have the '{0}' permission which is required for access to the '{1}' document of the '{2}' domain entity. (applicationCode: '{3}')";

    public string ApplicationCode { get; private set; }
    public string EntityName { get; private set; }
    public string DocumentId { get; private set; }
    public Permission Permission { get; private set; }

    public UnauthorizedAccessByDocumentPermissionException(Permission permission, string documentId, string entityName, string applicationCode)
        : base(string.Format(ErrorMessage, permission, documentId, entityName, applicationCode))
    {
        this.ApplicationCode = applicationCode;
        this.EntityName = entityName;
        this.DocumentId = documentId;
        this.Permission = permission;
    }

    public UnauthorizedAccessByDocumentPermissionException(Permission permission, string documentId, string entityName, string applicationCode, Exception inner)
        : base(string.Format(ErrorMessage, permission, documentId, entityName, applicationCode), inner)
    {
        this.ApplicationCode = applicationCode;
        this.EntityName = entityName;
        this.DocumentId = documentId;
        this.Permission = permission;
    }

    /// <summary>
    /// Both serialization members carry the SYSLIB0051 obsolete marking that .NET uses for legacy
    /// formatter-based serialization.
    /// </summary>
    [Obsolete("https://github.com/dotnet/docs/issues/34893", DiagnosticId = "SYSLIB0051")]
    protected UnauthorizedAccessByDocumentPermissionException(SerializationInfo info, StreamingContext context) : base(info, context)
    {
        this.ApplicationCode = info.GetString("ApplicationCode")!;
        this.EntityName = info.GetString("EntityName")!;
        this.DocumentId = info.GetString("DocumentId")!;
        // Permission is written as an int in GetObjectData and cast back here, so both sides
        // depend on the enum keeping the same numeric values.
        this.Permission = (Permission) info.GetInt32("Permission");
    }

    [SecurityCritical]
    [Obsolete("https://github.com/dotnet/docs/issues/34893", DiagnosticId = "SYSLIB0051")]
    public override void GetObjectData(SerializationInfo info, StreamingContext context)
    {
        base.GetObjectData(info, context);

        info.AddValue("ApplicationCode", this.ApplicationCode);
        info.AddValue("EntityName", this.EntityName);
        info.AddValue("DocumentId", this.DocumentId);
        info.AddValue("Permission", (int) this.Permission);
    }
}
