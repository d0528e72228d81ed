/*
 * Serializable exception for API client failures; it is internal, so only code in this assembly
 * can throw it.
 */
namespace SYTANIA.NEO.CL.Morpheus.Core.Exceptions;

using System.Runtime.Serialization;

[Serializable]
internal class ApiClientException : Exception
{
    public ApiClientException()
    {
    }

    public ApiClientException(string message) : base(message)
    {
    }

    public ApiClientException(string message, Exception inner) : base(message, inner)
    {
    }

    /// <summary>
    /// Runtime serialization constructor, kept so the exception can be rebuilt from serialized
    /// data.
    /// </summary>
    protected ApiClientException(SerializationInfo info, StreamingContext context) : base(info, context)
    {
    }
}
