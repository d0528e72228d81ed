/*
 * Fetches organizations from the identity manager for a tenant, either as a page or as a single
 * one by id. Both methods run their request through RunAsService with tenantId and resolve the
 * identity-manager client helper from the scope that call supplies. ApiClientHelper logs an error
 * and builds an ApiClientException when the request fails. The result is written to a captured
 * local inside the callback and is read only after RunAsService completes. Exceptions are caught
 * and logged as warnings, so callers get null, except that GetOrganizationById turns that null
 * into an ApplicationException.
 */
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using SYTANIA.NEO.CL.Morpheus.Core.Extensions;
using SYTANIA.NEO.CL.Morpheus.Core.Exceptions;
using SYTANIA.NEO.CL.Morpheus.Core.Resources;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Identity;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.IdentityManager.Connector;
using Pathoschild.Http.Client;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Logging;
using System.Threading;
using System.Security.Claims;

namespace SYTANIA.NEO.CL.Morpheus.Core.Clients;

public class OrganizationClient : IOrganizationClient, IServiceClient
{
    public OrganizationClient(ILogger<OrganizationClient> logger, IServiceProvider serviceProvider)
    {
        Logger = logger;
        ServiceProvider = serviceProvider;
    }

    protected ILogger<OrganizationClient> Logger { get; }

    public IServiceProvider ServiceProvider { get; }

    /// <summary>
    /// Returns null when anything in the request fails, because the catch below only logs the
    /// exception.
    /// </summary>
    public async Task<CollectionResult<OrganizationModel>> GetAllOrganizations(PagingFilter pagingFilter, string tenantId, string organizationId, CancellationToken ct = default)
    {
        CollectionResult<OrganizationModel> organizations = null;

        try
        {
            await this.RunAsService(async (scope, ct) => {
                var identityManagerClient = scope.ScopeProvider.GetRequiredService<IServiceClientHelper<IIdentityManagerClient>>();
                organizations = await ApiClientHelper.GetResultOrThrowErrorWithDetailsAsync(() => identityManagerClient.Client.GetOrganizationsAsync(pagingFilter, ct), (msg, ex) =>
                {
                    Logger.LogError("An error occurred in the Member Service module when getting organizations: {0} .", msg);
                    return new ApiClientException("System can not get organizations.", ex);
                });

            }, tenantId, null, ct);
        }
        catch (Exception x)
        {
            Logger.LogWarning(x, x.Message);
        }

        return organizations;
    }

    public async Task<OrganizationModel> GetOrganizationById(string organizationId, string tenantId, bool acceptNotFound = false, CancellationToken ct = default)
    {
        OrganizationModel organization = null;

        try
        {
            await this.RunAsService(async (scope, ct) => {
                var identityManagerClient = scope.ScopeProvider.GetRequiredService<IServiceClientHelper<IIdentityManagerClient>>();
                organization = await ApiClientHelper.GetResultOrThrowErrorWithDetailsAsync(() => identityManagerClient.Client.GetOrganizationAsync(organizationId, ct), (msg, ex) =>
                {
                    Logger.LogError("An error occurred in the Member Service module when getting organization: {0} .", msg);
                    return new ApiClientException("System can not get organization.", ex);
                });

            }, tenantId, null, ct);
        }
        catch (Exception x)
        {
            Logger.LogWarning(x, x.Message);
            // Clears the result so the finally check treats any failure, even one raised after the
            // value was set, as not found.
            organization = null;
        }
        finally
        {
            // The finally runs after both the success path and the swallowed-failure path, so a
            // missing organization and a failed request both end in ApplicationException unless
            // acceptNotFound is true, in which case null is returned.
            if (organization == null && !acceptNotFound)
                throw new ApplicationException(string.Format(Messages.IdNotFound, "Organization", organizationId));
        }

        return organization;
    }
}
