/*
 * Public serializable exception for lookup entity errors, carrying an optional message and inner
 * exception.
 */
namespace SYTANIA.NEO.CL.Morpheus.Core.Exceptions;

using System.Runtime.Serialization;

[Serializable]
public class LookupEntityException : Exception
{
    public LookupEntityException()
    {
    }

    public LookupEntityException(string message) : base(message)
    {
    }

    public LookupEntityException(string message, Exception inner) : base(message, inner)
    {
    }

    /// <summary>
    /// Runtime serialization constructor that restores the exception's state from serialized data.
    /// </summary>
    protected LookupEntityException(SerializationInfo info, StreamingContext context) : base(info, context)
    {
    }
}
