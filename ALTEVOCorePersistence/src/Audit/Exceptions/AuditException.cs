/*
 * Base exception for audit failures, offering the standard constructor set, including the
 * protected serialization one, each passing its arguments straight to Exception.
 */
using System;
using System.Runtime.Serialization;

namespace ALTEVO.Core.Persistence.Audit.Exceptions;

[Serializable]
public class AuditException : Exception
{
    public AuditException()
    {
    }

    public AuditException(string message)
        : base(message)
    {
    }

    public AuditException(string message, Exception inner)
        : base(message, inner)
    {
    }

    protected AuditException(SerializationInfo info, StreamingContext context)
        : base(info, context)
    {
    }
}
