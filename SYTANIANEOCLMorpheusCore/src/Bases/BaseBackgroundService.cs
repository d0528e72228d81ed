/*
 * Runs a recurring job as a hosted background service. The owner tenant id, organization id and
 * organization code are fetched once at start-up from the space-owner client. A periodic timer
 * then calls the subclass's ExecuteTaskAsync with those three values on every tick until the token
 * is cancelled.
 */
using Microsoft.Extensions.Hosting;
using Microsoft.Extensions.Logging;
using SYTANIA.NEO.CL.Morpheus.Core.Clients;
using SYTANIA.NEO.CL.Morpheus.Core.Extensions;
using ALTEVO.Core.ApiConnector;

namespace SYTANIA.NEO.CL.Morpheus.Core.Bases;

public abstract class BaseBackgroundService(ILogger logger, IServiceProvider serviceProvider, ISpaceOwnerClient spaceOwnerClient, IApiClientHelper apiClientHelper)
    : BackgroundService, IServiceClient {
    public BaseBackgroundService(
        ILogger logger, IServiceProvider serviceProvider, ISpaceOwnerClient spaceOwnerClient, IApiClientHelper apiClientHelper, TimeSpan period)
    : this(logger, serviceProvider, spaceOwnerClient, apiClientHelper) => Period = period;

    protected ILogger Logger { get; } = logger;

    protected IApiClientHelper ApiClientHelper { get; } = apiClientHelper;

    public IServiceProvider ServiceProvider { get; } = serviceProvider;

    public ISpaceOwnerClient SpaceOwnerClient { get; } = spaceOwnerClient;

    /// <summary>
    /// Defaults to two minutes unless the second constructor sets it. The timer is built from the
    /// value at start-up, so setting it afterwards does not change the running interval.
    /// </summary>
    public TimeSpan Period { get; set; } = TimeSpan.FromMinutes(2);

    protected override async Task ExecuteAsync(CancellationToken ct) {
        // Read only once, before the loop, so every tick reuses these values.
        string tenantOwnerId = await SpaceOwnerClient.GetTenantIdAsync(ct);
        string organizationOwnerId = await SpaceOwnerClient.GetOrganizationIdAsync(ct);
        string organizationOwnerCode = await SpaceOwnerClient.GetOrganizationCodeAsync(ct);

        PeriodicTimer timer = new (Period);

        // The first task runs only after one full Period has elapsed. Cancelling the token makes
        // WaitForNextTickAsync throw OperationCanceledException, which ends the loop.
        while (await timer.WaitForNextTickAsync(ct)) {
            await ExecuteTaskAsync(tenantOwnerId, organizationOwnerId, organizationOwnerCode, ct);
        }
    }

    protected abstract Task ExecuteTaskAsync(string ownerTenantId, string ownerOrganizationId, string ownerOrganizationCode, CancellationToken ct);
}
