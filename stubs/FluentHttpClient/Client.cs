// Stand-in for Pathoschild.Http.FluentClient (IClient, FluentClient and the client extensions),
// which is not served here. Only the members the code calls; requests go out through HttpClient.
namespace Pathoschild.Http.Client;

public interface IClient : IDisposable
{
    /// <summary>The underlying HTTP client.</summary>
    HttpClient BaseClient { get; }

    /// <summary>Creates a request for the resource (relative to the base address); it is sent when awaited or read.</summary>
    IRequest SendAsync(HttpMethod method, string resource);
}

public class FluentClient : IClient
{
    private readonly bool manageBaseClient;

    public FluentClient(Uri baseUri, HttpClient baseClient, bool manageBaseClient = false)
    {
        BaseClient = baseClient ?? new HttpClient();
        this.manageBaseClient = baseClient == null || manageBaseClient;
        if (baseUri != null) BaseClient.BaseAddress = baseUri;
    }

    public HttpClient BaseClient { get; }

    public IRequest SendAsync(HttpMethod method, string resource) => new Request(this, method, resource);

    public void Dispose()
    {
        if (manageBaseClient) BaseClient.Dispose();
    }
}

public static class ClientExtensions
{
    public static IRequest GetAsync(this IClient client, string resource) => client.SendAsync(HttpMethod.Get, resource);

    public static IRequest DeleteAsync(this IClient client, string resource) => client.SendAsync(HttpMethod.Delete, resource);

    public static IRequest PostAsync(this IClient client, string resource) => client.SendAsync(HttpMethod.Post, resource);

    public static IRequest PostAsync<TBody>(this IClient client, string resource, TBody body) => client.SendAsync(HttpMethod.Post, resource).WithBody(body);

    public static IRequest PutAsync(this IClient client, string resource) => client.SendAsync(HttpMethod.Put, resource);

    public static IRequest PutAsync<TBody>(this IClient client, string resource, TBody body) => client.SendAsync(HttpMethod.Put, resource).WithBody(body);

    public static IRequest PatchAsync(this IClient client, string resource) => client.SendAsync(HttpMethod.Patch, resource);

    public static IRequest PatchAsync<TBody>(this IClient client, string resource, TBody body) => client.SendAsync(HttpMethod.Patch, resource).WithBody(body);

    public static IRequest SendAsync<TBody>(this IClient client, HttpMethod method, string resource, TBody body) => client.SendAsync(method, resource).WithBody(body);
}
