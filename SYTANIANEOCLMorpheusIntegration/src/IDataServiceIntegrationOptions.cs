/*
 * Holds codes and ids for a data service integration, and checks whether a given model id is among
 * the subscribed ones.
 */
namespace SYTANIA.NEO.CL.Morpheus.Integration;

public interface IDataServiceIntegrationOptions
{
  string ApplicationCode { get; }
  string AgentCode { get; }
  Guid DataAgentId { get; }
  Guid DataSourceId { get; }
  IEnumerable<Guid> SubscribedModelIds { get; }

  public bool IsSubscribedModel(Guid modelId)
  {
    return SubscribedModelIds.Any(m => m == modelId);
  }
}
