/*
 * Calls the DataService data-transformation endpoints through the secured API client base. Each
 * public method starts with NewRequestAsync, which logs the verb and full URI, passes the builder
 * through AddAuthenticationAndHeaders and then attaches the cancellation token. It then chains
 * paging, query arguments or a body, and reads one result with GetSingleResultAsync. Every path
 * starts with ApiVersionPrefix.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.DataService.Connector.Options;
using ALTEVO.DataService.Contracts;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;

namespace ALTEVO.DataService.Connector;

/// <summary>
/// HTTP client for the DataService API (data-transformation definitions); base of the richer clients.
/// </summary>
public class DataServiceClient : SecuredApiClientBase<DataServiceClientOptions, IConnectorTokenProvider>, IDataServiceClient
{
    /// <summary>
    /// Each path here starts with this prefix, so the list call goes to
    /// "api/v1/DataTransformations".
    /// </summary>
    protected override string ApiVersionPrefix { get => "api/v1"; }

    /// <summary>
    /// A null options wrapper hands null options to the base, and null header providers become an
    /// empty array.
    /// </summary>
    public DataServiceClient(IOptions<DataServiceClientOptions> options, ILogger logger,
        IConnectorTokenProvider tokenProvider, IEnumerable<IRequestHeaderProvider> headerProviders)
        : base(options?.Value, logger, tokenProvider, headerProviders ?? Array.Empty<IRequestHeaderProvider>())
    { }

    /// <summary>Offset and Limit of a paging filter as query arguments; none without a filter.</summary>
    protected static IRequest WithPaging(IRequest request, PagingFilter pagingFilter)
        => pagingFilter == null ? request : request.WithArgument("Offset", pagingFilter.Offset).WithArgument("Limit", pagingFilter.Limit);

    protected async Task<IRequest> NewRequestAsync(HttpMethod method, string resource, CancellationToken ct)
    {
        Logger.LogDebug($"{method} {CombineUri(resource)}");
        // The builder from AddAuthenticationAndHeaders is awaited before the token is attached, so
        // callers chain arguments or a body onto that configured request.
        return (await AddAuthenticationAndHeaders(Client.SendAsync(method, resource), ct)).WithCancellationToken(ct);
    }

    public async Task<IList<DataTransformationDefinition>> GetDataTransformationsAsync(PagingFilter pagingFilter, string sourceId, CancellationToken ct = default)
    {
        // Offset and Limit come first; with a null filter, only sourceId is added.
        var request = WithPaging(await NewRequestAsync(HttpMethod.Get, $"{ApiVersionPrefix}/DataTransformations", ct), pagingFilter)
            .WithArgument("sourceId", sourceId);
        var result = await GetSingleResultAsync<CollectionResult<DataTransformationDefinition>>(request, false, ct);
        // If the result is null or its Items are null, an empty list is returned, so this method
        // never returns null.
        return result?.Items ?? new List<DataTransformationDefinition>();
    }

    public async Task<DataTransformationDefinition> CreateDataTransformationAsync(DataTransformationDefinitionCreate definition, CancellationToken ct = default)
    {
        var request = (await NewRequestAsync(HttpMethod.Post, $"{ApiVersionPrefix}/DataTransformations", ct)).WithBody(definition);
        return await GetSingleResultAsync<DataTransformationDefinition>(request, false, ct);
    }

    public async Task<DataTransformationDefinition> UpdateDataTransformationAsync(Guid id, DataTransformationDefinitionUpdate definition, CancellationToken ct = default)
    {
        // The Guid goes into the path in its default hyphenated text form.
        var request = (await NewRequestAsync(HttpMethod.Put, $"{ApiVersionPrefix}/DataTransformations/{id}", ct)).WithBody(definition);
        return await GetSingleResultAsync<DataTransformationDefinition>(request, false, ct);
    }
}
