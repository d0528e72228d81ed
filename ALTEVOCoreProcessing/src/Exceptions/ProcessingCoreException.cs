#nullable enable

namespace ALTEVO.Core.Processing.Exceptions;

/// <summary>
///   Base class for all exception thrown in this package.
/// </summary>
public abstract class ProcessingCoreException : Exception
{
    protected ProcessingCoreException(string message) : base(message)
    {
    }

    protected ProcessingCoreException(string message, Exception? innerException) : base(message, innerException)
    {
    }

    /// <summary>
    ///   Tries to get the inner exception from a specified exception.
    ///   If there is no inner exception, it will return the exception itself.
    /// </summary>
    /// <param name="ex">Target exception.</param>
    /// <returns>The inner exception or the specified exception itself if there is no inner exception.</returns>
    /// <exception cref="ArgumentNullException">
    ///   When the <paramref name="ex" /> is <see langword="null" />.
    /// </exception>
    public static Exception GetInnerExceptionElseException(Exception ex)
    {
        if (ex == null) throw new ArgumentNullException(nameof(ex));
        // Only one level is unwrapped; deeper nesting is not followed.
        return ex.InnerException == null ? ex : ex.InnerException;
    }

    /// <summary>
    ///   Tries to get the first <see cref="ProcessingCoreException" /> from a specified exception and its inner exceptions.
    /// </summary>
    /// <param name="ex">Target exception.</param>
    /// <returns>The <see cref="ProcessingCoreException" /> or the specified exception itself if there is no.</returns>
    /// <exception cref="ArgumentNullException">
    ///   When the <paramref name="ex" /> is <see langword="null" />.
    /// </exception>
    public static ProcessingCoreException FindProcessingException(ProcessingCoreException ex)
    {
        if (ex == null) throw new ArgumentNullException(nameof(ex));
        // The loop descends only while the inner exception is itself a processor exception, so it
        // stops at the last one in the chain. A ValidationException or a foreign exception ends
        // the walk and is never returned.
        while (ex.InnerException is QueryProcessorException or CommandProcessorException)
        {
            // The cast cannot fail because the loop condition has just matched one of two
            // ProcessingCoreException subclasses.
            ex = (ProcessingCoreException)ex.InnerException;
        }

        return ex;
    }
}
