namespace ALTEVO.Core.MetadataExchange.Contracts;

/// <summary>
/// Represents a metadata request message in a metadata exchange, used to request 
/// metadata information from another service or system.
/// </summary>
public class MetadataRequest : MetadataMessage
{
}
