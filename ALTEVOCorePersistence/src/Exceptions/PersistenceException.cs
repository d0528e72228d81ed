/*
 * General persistence exception with the standard constructor set, where all four pass their
 * arguments unchanged to Exception and the protected one restores state during serialization.
 */
using System;
using System.Runtime.Serialization;

namespace ALTEVO.Core.Persistence.Exceptions;

[Serializable]
public class PersistenceException : Exception
{
    public PersistenceException()
    {
    }

    public PersistenceException(string message)
        : base(message)
    {
    }

    public PersistenceException(string message, Exception inner)
        : base(message, inner)
    {
    }

    protected PersistenceException(SerializationInfo info, StreamingContext context)
        : base(info, context)
    {
    }
}
