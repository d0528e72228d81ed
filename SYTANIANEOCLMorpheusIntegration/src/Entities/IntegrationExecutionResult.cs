/*
 * Carries the outcome of one integration run as a status string plus an optional exception and
 * message. The status names live in a separate static class.
 */
namespace SYTANIA.NEO.CL.Morpheus.Integration.Entities;

public class IntegrationExecutionResult
{
    public string Status { get; set; } = IntegrationExecutionStatus.Success;
    /// <summary>
    /// Each access builds a new instance, so setting ErrorMessage on one result never changes
    /// another.
    /// </summary>
    public static IntegrationExecutionResult Skipped => new IntegrationExecutionResult() { Status = IntegrationExecutionStatus.Skipped };
    public static IntegrationExecutionResult Success => new IntegrationExecutionResult() { Status = IntegrationExecutionStatus.Success };
    public static IntegrationExecutionResult Error => new IntegrationExecutionResult() { Status = IntegrationExecutionStatus.Error };
    public virtual Exception Exception { get; set; }
    public string ErrorMessage { get; set; }
}

public static class IntegrationExecutionStatus
{
    public static string Success => nameof(Success);
    public static string Skipped => nameof(Skipped);
    public static string Error => nameof(Error);
    public static string ExceededRepetitions => nameof(ExceededRepetitions);
}
