/*
 * Carries the list of validation errors along with the message, and QueryProcessor throws it when
 * a query fails validation.
 */
#nullable enable

namespace ALTEVO.Core.Processing.Exceptions;

/// <summary>
///   Exception thrown in the <see cref="ValidationExtensions" />.
/// </summary>
public class ValidationException : ProcessingCoreException
{
    public ValidationException(string message, IList<ValidationError> validationErrors) : base(message)
    {
        ValidationErrors = validationErrors;
    }

    public IList<ValidationError> ValidationErrors { get; set; }

    /// <summary>
    /// Returns the innermost exception of the chain only if it is a ValidationException. Otherwise
    /// it returns null, even when one sits higher in the chain.
    /// </summary>
    public static ValidationException? FindValidationException(Exception ex)
    {
        if (ex == null) throw new ArgumentNullException(nameof(ex));
        while (ex.InnerException != null)
            ex = ex.InnerException;
        return ex as ValidationException;
    }
}
