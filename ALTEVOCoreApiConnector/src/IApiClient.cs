namespace ALTEVO.Core.ApiConnector;

/// <summary>
/// A typed client of a platform REST service.
/// </summary>
public interface IApiClient
{
}
