/*
 * Adds tenant, agent code, agent version and an optional queue expiration to the inherited API
 * client options.
 */
using System;
using ALTEVO.Core.ApiConnector.Options;

namespace ALTEVO.DataService.Edge.Client.Options;

using ALTEVO.Core.ApiConnector;

public class DataServiceAgentOptions : ApiClientOptions<IApiClient>
{
    /// <summary>
    /// Hides the base Default and builds a new instance on each read.
    /// </summary>
    public new static DataServiceAgentOptions Default => new();
    public const string DefaultSectionName = nameof(DataServiceAgentOptions);

    public string TenantId { get; set; }
    public string AgentCode { get; set; }
    public string AgentVersion { get; set; }
    public TimeSpan? QueueExpiration { get; set; }
}
