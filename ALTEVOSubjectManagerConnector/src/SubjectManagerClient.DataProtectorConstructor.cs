/*
 * Sets up SubjectManagerClient on top of SecuredApiClientBase, typed by the client options and an
 * IConnectorTokenProvider, and declares that it implements all of the Subject Manager endpoint
 * interfaces listed below, which its other partial parts fill in.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.HealthChecks;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.SubjectManager.Connector.Options;
using ALTEVO.SubjectManager.Connector.Protector;
using ALTEVO.SubjectManager.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Model;
using Microsoft.Extensions.Options;

namespace ALTEVO.SubjectManager.Connector;

public partial class SubjectManagerClient : SecuredApiClientBase<SubjectManagerClientOptions, IConnectorTokenProvider>,
                                            ISubjectManagerClientContactEndpoint,
                                            ISubjectManagerClientContactGroupEndpoint,
                                            ISubjectManagerClientCurrencyEndpoint,
                                            ISubjectManagerClientCurrencyExchangeRateEndpoint,
                                            ISubjectManagerClientOrganizationRelationshipEndpoint,
                                            ISubjectManagerClientOrganizationRelationshipTypeEndpoint,
                                            ISubjectManagerClient
{
    /// <summary>
    /// Reads options.Value once and gives the base a newly created AlwaysThrowDataProtector, so no
    /// data protector comes from dependency injection; the health check service may be null and is
    /// passed on unchanged.
    /// </summary>
    public SubjectManagerClient(IOptions<SubjectManagerClientOptions> options,
                                ILoggerContainer<SubjectManagerClient> logger,
                                IHealthCheckService? healthCheckService)
        : base(options.Value, new AlwaysThrowDataProtector(), logger, healthCheckService) { }
}
