using ALTEVO.IdentityManager.Contracts;

namespace ALTEVO.IdentityManager.Connector;

/// <summary>
/// Describes IdentityManager Process endpoints that can be consumed by other services.
/// </summary>
public interface IIdentityManagerClientProcessEndpoint
{
    /// <summary>
    /// Applies required changes for API version of the application.
    /// </summary>
    /// <param name="model">Application release model with all required data.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Result of the application release.</returns>
    Task<ApplicationReleaseModelResult> ApplicationReleaseAsync(ApplicationReleaseModel model, CancellationToken ct = new());
}
