/*
 * Finds the space owner's tenant id, organization id and organization code once, in the
 * background, and serves them to callers. The constructor starts a retry loop. That loop asks the
 * subject manager for the owner tenant, then calls the identity manager as a service in that
 * tenant to find the organization flagged as tenant owner. Each getter awaits the same
 * initialization task before returning its field, so callers block until lookup finishes, stops,
 * or fails.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Extensions;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityManager.Connector;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.SubjectManager.Connector;
using ALTEVO.SubjectManager.Contracts.Model;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Logging;
using System;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;

namespace SYTANIA.NEO.CL.Morpheus.Core.Clients
{
    public class SpaceOwnerClient : ISpaceOwnerClient, IServiceClient
    {
        private string tenantId = default!;
        private string organizationId = default!;
        private string organizationCode = default!;
        public SpaceOwnerClient(ILogger<SpaceOwnerClient> logger, IServiceProvider serviceProvider)
        {
            Logger = logger;
            ServiceProvider = serviceProvider;
            // Starts lookup at construction; the task is kept so every getter awaits the same
            // single run instead of starting its own.
            Initialization = InitializeAsync();
        }

        public Task Initialization { get; private set; }
        protected ILogger<SpaceOwnerClient> Logger { get; }
        public IServiceProvider ServiceProvider { get; }

        private async Task InitializeAsync()
        {            
            int loop = 0;
            do
            {
                // Waits 2 seconds before every pass except the first.
                if (loop > 0) await Task.Delay(2000);
                // Checked after the delay: passes run for loop 0 to 1000 (1001 attempts, about
                // 2000 seconds of delay), then it logs and stops with the fields possibly still
                // unset.
                if (loop > 1000)
                {
                    Logger.LogCritical("SpaceOwnerClient TenantId and OrganizationId not found.");
                    break;
                }

                // The subject manager client comes from a short-lived scope that is disposed once
                // the tenant id is read.
                using (var scope = ServiceProvider.CreateScope())
                {
                    var subjectManager = scope.ServiceProvider.GetRequiredService<ISubjectManagerClient>();
                    var info = await subjectManager.GetResultOrThrowErrorWithDetailsAsync(() =>
                    {
                        return subjectManager.GetSpaceOwnerOrganizationAsync();
                    },
                    (msg, ex) =>
                    {
                        Logger.LogError("An error occurred in the Member Service module when getting Space owner: {0} .", msg);
                        return new Exception("System can not get Space owner.", ex);
                    });
                    tenantId = info.SpaceOwnerTenantId!;
                }
                // Runs under a service identity for the tenant just found, with a new GUID as the
                // trace value.
                await this.RunAsService(async (scope, ct) =>
                {
                    var identityManagerClient = scope.ScopeProvider.GetRequiredService<IServiceClientHelper<IIdentityManagerClient>>();
                    var organizations = await identityManagerClient.Client.GetResultOrThrowErrorWithDetailsAsync(() =>
                    {
                        return identityManagerClient.Client.GetOrganizationsAsync(new PagingFilter(), ct);
                    },
                    (msg, ex) =>
                    {
                        Logger.LogError("An error occurred in the Member Service module when getting organizations: {0} .", msg);
                        return new Exception("System can not get organizations.", ex);
                    });
                    // First throws InvalidOperationException when no returned organization has
                    // IsTenantOwner true; with no catch here, that exception faults
                    // Initialization.
                    organizationId = organizations.Items.First(x => x.IsTenantOwner == true).Id!;
                    organizationCode = organizations.Items.First(x => x.IsTenantOwner == true).Code!;
                }, tenantId, Guid.NewGuid().ToString());
                loop++;
            }
            // Repeats until all three values are non-empty.
            while (string.IsNullOrEmpty(tenantId) ||
                   string.IsNullOrEmpty(organizationId) ||
                   string.IsNullOrEmpty(organizationCode));
        }

        public async Task<string> GetOrganizationCodeAsync(CancellationToken ct)
        {
            // Rethrows any exception that ended initialization; the token is not used.
            await Initialization;
            return organizationCode;
        }

        public async Task<string> GetOrganizationIdAsync(CancellationToken ct)
        {            
            await Initialization;
            return organizationId;
        }

        public async Task<string> GetTenantIdAsync(CancellationToken ct)
        {
            await Initialization;
            return tenantId;
        }
    }
}
