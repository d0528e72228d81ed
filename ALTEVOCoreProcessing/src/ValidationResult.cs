/*
 * Validation outcomes: ValidationError describes one failure by message, optional code and member
 * names, and ValidationResult carries a success flag and a list of such errors. ToDictionary
 * regroups the errors into message arrays keyed by member name.
 */
using System.Diagnostics;

namespace ALTEVO.Core.Processing {
    [DebuggerDisplay("{Message}")]
    public struct ValidationError {
        public string Message { get; set; }
        public IList<string>? MemberNames { get; set; }
        public string? ErrorCode { get; set; }

        public ValidationError(string message, IList<string>? memberNames = null) {
            Message = message;
            MemberNames = memberNames;
            ErrorCode = null;
        }

        /// <summary>
        /// With two string arguments this overload is chosen, so the first string is the code, not
        /// the message.
        /// </summary>
        public ValidationError(string errorCode, string message, IList<string>? memberNames = null) {
            Message = message;
            MemberNames = memberNames;
            ErrorCode = errorCode;
        }
    }

    public static class ValidationErrorExtensions {
        /// <summary>
        /// Builds a case-insensitive map from member name to messages; errors without member names
        /// go under the empty key, and an error naming several members is copied to each. Example:
        /// "x" on [Name], "y" on [name, Age] and "z" on none give Name: x, y; Age: y; and empty: z.
        /// Null input throws.
        /// </summary>
        public static IDictionary<string, string[]> ToDictionary(
            this IEnumerable<ValidationError> validationErrors) {
            if (validationErrors == null) throw new ArgumentNullException(nameof(validationErrors));

            var validationErrorDict = new Dictionary<string, IList<string>>(StringComparer.OrdinalIgnoreCase);
            foreach (ValidationError ve in validationErrors) {
                if (ve.MemberNames == null || !ve.MemberNames.Any()) {
                    AddErrorToValidationErrorDictionary(validationErrorDict, ve.Message, string.Empty);
                } else {
                    foreach (string memberName in ve.MemberNames) {
                        AddErrorToValidationErrorDictionary(validationErrorDict, ve.Message, memberName);
                    }
                }
            }

            // The comparer is passed again because the copy would otherwise compare keys
            // case-sensitively.
            IDictionary<string, string[]> result = validationErrorDict.ToDictionary(
                kvp => kvp.Key,
                kvp => kvp.Value.ToArray(),
                StringComparer.OrdinalIgnoreCase
            );
            return result;
        }

        /// <summary>
        /// Appends to the member's list, keeping input order and duplicate messages, or starts a
        /// new list.
        /// </summary>
        internal static void AddErrorToValidationErrorDictionary(Dictionary<string, IList<string>> validationErrorDict,
            string errorMessage, string memberName) {
            if (validationErrorDict.TryGetValue(memberName, out IList<string>? memberErrors)) {
                memberErrors.Add(errorMessage);
            } else {
                validationErrorDict.Add(memberName, new List<string> { errorMessage });
            }
        }
    }

    public class ValidationResult {
        /// <summary>
        /// One shared instance whose Errors stays null; the task below wraps this same instance.
        /// </summary>
        public static ValidationResult SuccessfulResult { get; } = new() { Succeeded = true };

        public static Task<ValidationResult> SuccessfulResultTask { get; } =
            Task.FromResult<ValidationResult>(SuccessfulResult);

        /// <summary>
        /// The constructors that take errors leave this false.
        /// </summary>
        public bool Succeeded { get; set; } = false;

        public IList<ValidationError> Errors { get; set; }

        private ValidationResult() {
        }

        public ValidationResult(IList<ValidationError> errors) {
            Errors = errors;
        }

        public ValidationResult(ValidationError error) {
            Errors = new List<ValidationError>() { error };
        }

        public Task<ValidationResult> AsTask() {
            return Task.FromResult(this);
        }

        public static ValidationResult ForError(string errorCode, string message, IList<string>? memberNames = null) {
            return new ValidationResult(new ValidationError(errorCode, message, memberNames));
        }

        public static ValidationResult ForError(string message, IList<string>? memberNames = null) {
            return new ValidationResult(new ValidationError(message, memberNames));
        }
    }
}
