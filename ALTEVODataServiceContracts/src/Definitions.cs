namespace ALTEVO.DataService.Contracts;

/// <summary>A data agent: the service that feeds and consumes data of its sources.</summary>
public class DataAgentDefinition
{
    public Guid Id { get; set; }
    public string Code { get; set; }
    public string Description { get; set; }
    public bool Enabled { get; set; }
    public bool Deleted { get; set; }
}

/// <summary>A data source of an agent: the entities it maps onto data models and the models it consumes.</summary>
public class DataSourceDefinition
{
    public Guid Id { get; set; }
    public Guid AgentId { get; set; }
    public string Name { get; set; }
    public string Description { get; set; }
    public bool Enabled { get; set; }
    public SourceEntityMapping[] Mappings { get; set; }
    public SourceConsumedModelSettings[] ConsumerSettings { get; set; }
    public SourceIntegrationSettings IntegrationSettings { get; set; }
}

public class DataAgentDefinitionImport
{
    public Guid Id { get; set; }
    public string Code { get; set; }
    public string Description { get; set; }
    public bool Enabled { get; set; }
}

public class DataSourceDefinitionImport
{
    public Guid Id { get; set; }
    public Guid AgentId { get; set; }
    public string Name { get; set; }
    public string Description { get; set; }
    public bool Enabled { get; set; }
}

/// <summary>How the data service calls back into the application behind a source.</summary>
public class SourceIntegrationSettings
{
    public string ApplicationCode { get; set; }
    public string ClientId { get; set; }
    public bool UseIntegrationProfile { get; set; }
}

/// <summary>An entity a source sends (EdgeDataRecord.EntityId) and the data model it lands in.</summary>
public class SourceEntityMapping
{
    public string EntityId { get; set; }
    public Guid ModelId { get; set; }
    public IDictionary<string, string> Fields { get; set; }
}

/// <summary>A data model a source consumes and the sources whose records it takes.</summary>
public class SourceConsumedModelSettings
{
    public Guid ModelId { get; set; }
    public IList<string> IncludedSourceIds { get; set; } = new List<string>();
}

public class DataTransformationDefinition
{
    public Guid Id { get; set; }
    public Guid SourceId { get; set; }
    public string Name { get; set; }
    public SourceEntityMapping[] Mappings { get; set; }
}

public class DataTransformationDefinitionCreate
{
    public Guid SourceId { get; set; }
    public string Name { get; set; }
    public SourceEntityMapping[] Mappings { get; set; }
}

public class DataTransformationDefinitionUpdate
{
    public string Name { get; set; }
    public SourceEntityMapping[] Mappings { get; set; }
}
