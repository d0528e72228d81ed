/*
 * Exception type with the usual message, inner-exception and serialization constructors, each
 * passing straight to Exception. The protected one lets [Serializable] instances be rebuilt from
 * SerializationInfo.
 */
namespace SYTANIA.NEO.CL.Morpheus.Integration.Exceptions;

[Serializable]
public class IntegrationCompleteModelException : Exception
{
    public IntegrationCompleteModelException()
    {
    }

    public IntegrationCompleteModelException(string message) : base(message)
    {
    }

    public IntegrationCompleteModelException(string message, Exception inner) : base(message, inner)
    {
    }

    protected IntegrationCompleteModelException(
        System.Runtime.Serialization.SerializationInfo info,
        System.Runtime.Serialization.StreamingContext context) : base(info, context)
    {
    }
}
