/*
 * Derives from AuditException, so catch blocks for AuditException also receive it, and each of its
 * constructors forwards its arguments unchanged to the base class.
 */
using System;
using System.Runtime.Serialization;

namespace ALTEVO.Core.Persistence.Audit.Exceptions;

[Serializable]
public class AuditScopeNotFoundException : AuditException
{
    public AuditScopeNotFoundException()
    {
    }

    public AuditScopeNotFoundException(string message)
        : base(message)
    {
    }

    public AuditScopeNotFoundException(string message, Exception inner)
        : base(message, inner)
    {
    }

    protected AuditScopeNotFoundException(SerializationInfo info, StreamingContext context)
        : base(info, context)
    {
    }
}
