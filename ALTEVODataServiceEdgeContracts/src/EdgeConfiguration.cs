namespace ALTEVO.DataService.Edge.Contracts;

/// <summary>What the data service tells an edge agent about one of its sources.</summary>
public class DataSourceEdgeConfiguration
{
    public string SourceId { get; set; }
    public string Name { get; set; }
    public bool Enabled { get; set; }
    public IList<string> ConsumedModelIds { get; set; } = new List<string>();
}

/// <summary>An agent's registration with the data service.</summary>
public class DataAgentEdgeRegistration
{
    public string AgentCode { get; set; }
    public string Description { get; set; }
    public IList<string> SourceIds { get; set; } = new List<string>();
}

/// <summary>The configuration the data service answers a registration with.</summary>
public class DataAgentEdgeConfiguration
{
    public string AgentId { get; set; }
    public string AgentCode { get; set; }
    public bool Enabled { get; set; }
    public IList<DataSourceEdgeConfiguration> Sources { get; set; } = new List<DataSourceEdgeConfiguration>();
}

/// <summary>Status an agent reports for one source.</summary>
public class DataSourceEdgeStatus
{
    public string SourceId { get; set; }
    public bool Running { get; set; }
    public string Message { get; set; }
}

/// <summary>Status an agent reports for itself.</summary>
public class DataAgentEdgeStatus
{
    public string AgentCode { get; set; }
    public bool Running { get; set; }
    public string Message { get; set; }
}
