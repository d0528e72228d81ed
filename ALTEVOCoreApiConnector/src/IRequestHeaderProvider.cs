namespace ALTEVO.Core.ApiConnector;

/// <summary>
/// Gives headers that a connector adds to each of its requests (AddAuthenticationAndHeaders).
/// </summary>
public interface IRequestHeaderProvider
{
    IEnumerable<KeyValuePair<string, string>> GetHeaders();
}
