/*
 * Sends an application release model to the Process endpoint by POST and returns the server's
 * result. It follows the same order as the license methods: a cancellation check, a path under
 * ApiVersionPrefix, logging, and then AddAuthenticationAndHeaders before the options are set.
 */
#nullable enable
using ALTEVO.IdentityManager.Contracts;
using Microsoft.Extensions.Logging;
using Microsoft.Net.Http.Headers;
using Pathoschild.Http.Client;
using System;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.IdentityManager.Connector;

/// <summary>
/// REST API connector
/// </summary>
public partial class IdentityManagerClient
{
    /// <summary>
    /// Process application release.
    /// </summary>
    /// <param name="model">Request body.</param>
    /// <param name="cancellationToken">The cancellation instruction.</param>
    /// <returns>Result of application release process.</returns>
    public async Task<ApplicationReleaseModelResult?> ProcessApplicationReleaseAsync(
        ApplicationReleaseModel model,
        CancellationToken cancellationToken = default(CancellationToken))
    {
        cancellationToken.ThrowIfCancellationRequested();

        var path = $"{ApiVersionPrefix}/Process/ApplicationRelease";

        // This request is logged at Information level, whereas the license requests are logged at
        // Debug.
        Logger.LogInformation($"Application release {this.CombineUri(path)}");

        var request = (await this.AddAuthenticationAndHeaders(this.Client.PostAsync(path, model), cancellationToken))
            .WithOptions(throwOnError: false)
            .WithCancellationToken(cancellationToken);

        // An error status does not throw; the result is read from the response body as a nullable
        // model.
        return await request.As<ApplicationReleaseModelResult?>();
    }
}
