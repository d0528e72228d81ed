namespace ALTEVO.Core.MetadataExchange.Contracts;

/// <summary>
/// Represents an acceptance metadata message in a metadata exchange, indicating 
/// that a metadata item has been accepted by a target service or system.
/// </summary>
public class MetadataAccept : MetadataMessage
{
}
