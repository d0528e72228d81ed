/*
 * Wraps the Edge data service's HTTP API as typed async calls that send data, check its status,
 * cancel queued data, and fetch or push source and agent configuration. Each public method checks
 * its arguments and cancellation first. It then builds a relative resource path under the version
 * prefix, escaping each identifier, and logs the absolute address. Finally it decorates a fluent
 * request with authentication and headers from the base class, attaches the token and awaits the
 * typed reply. All construction paths funnel into one private constructor that hands options,
 * token provider, header providers and an optional shared HttpClient to the base class.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.DataService.Edge.Client.Options;
using ALTEVO.DataService.Edge.Contracts;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Http;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.DataService.Edge.Client
{
    /// <summary>
    /// HTTP client for the DataService Edge API.
    /// </summary>
    public class DataServiceEdgeClient
        : SecuredApiClientBase<DataServiceAgentOptions, IConnectorTokenProvider>, IDataServiceEdgeClient
    {
        /// <inheritdoc />
        protected override string ApiVersionPrefix { get => "api/v1"; }

        /// <summary>
        /// Factory
        /// </summary>
        /// <param name="options">The client configuration options.</param>
        /// <param name="logger">The logger</param>
        /// <param name="tokenProvider">Access token provider.</param>
        /// <param name="headerProviders">Additional request headers providers.</param>
        /// <param name="baseClient">User <see cref="HttpClient"/> to use as a base.</param>
        /// <param name="manageBaseClient">If true than the encapsulating <see cref="HttpClient"/> should dispose the <paramref name="baseClient"/>.</param>
        public static DataServiceEdgeClient Create(DataServiceAgentOptions options, ILogger<DataServiceEdgeClient> logger,
            IConnectorTokenProvider tokenProvider, IEnumerable<IRequestHeaderProvider> headerProviders,
            HttpClient baseClient = null, bool manageBaseClient = false)
        {
            // A null header-provider list is swapped for an empty array here only; the public
            // constructors pass their argument through unchanged.
            return new DataServiceEdgeClient(options, logger, tokenProvider, headerProviders ?? Array.Empty<IRequestHeaderProvider>(), baseClient, manageBaseClient);
        }

        /// <inheritdoc />
        public DataServiceEdgeClient(IOptions<DataServiceAgentOptions> options, ILogger<DataServiceEdgeClient> logger,
            IConnectorTokenProvider tokenProvider, IEnumerable<IRequestHeaderProvider> headerProviders)
            : this(options?.Value, logger, tokenProvider, headerProviders)
        { }

        /// <inheritdoc />
        public DataServiceEdgeClient(DataServiceAgentOptions options, ILogger<DataServiceEdgeClient> logger,
            IConnectorTokenProvider tokenProvider, IEnumerable<IRequestHeaderProvider> headerProviders)
            : this(options, logger, tokenProvider, headerProviders, null, false)
        { }

        /// <summary>
        /// Base constructor
        /// </summary>
        /// <param name="options">The options.</param>
        /// <param name="logger">The logger</param>
        /// <param name="tokenProvider">Access token provider.</param>
        /// <param name="headerProviders">Additional request header providers.</param>
        /// <param name="baseClient">Use specific HTTP client.</param>
        /// <param name="manageBaseClient">If true than the encapsulating <see cref="HttpClient"/> should dispose the <paramref name="baseClient"/>.</param>
        private DataServiceEdgeClient(DataServiceAgentOptions options, ILogger<DataServiceEdgeClient> logger, IConnectorTokenProvider tokenProvider,
            IEnumerable<IRequestHeaderProvider> headerProviders, HttpClient baseClient = null, bool manageBaseClient = false)
            : base(options, logger, tokenProvider, headerProviders, baseClient, manageBaseClient)
        { }

        /// <summary>
        /// Builds the absolute address used in the log messages of this class; the requests
        /// themselves are sent with the relative resource.
        /// </summary>
        private Uri CombineUri_(string relativeUri)
        {
            // Every public method calls this before sending, so a missing base address stops the
            // call with InvalidOperationException before any request goes out.
            if (Client?.BaseClient?.BaseAddress is null) throw new InvalidOperationException("Client isn't initialized or BaseAddress is not set.");

            var baseAddress = Client.BaseClient.BaseAddress;
            // Without a trailing slash, Uri resolution replaces the last base segment: a base path
            // "/edge" plus "api/v1/x" yields "/api/v1/x", while "/edge/" yields "/edge/api/v1/x".
            if (baseAddress is not null && !baseAddress.ToString().EndsWith("/"))
            {
                baseAddress = new Uri(baseAddress.ToString() + "/");
            }
            return new Uri(baseAddress, relativeUri);
        }

        /// <inheritdoc />
        public async Task<IList<EdgeEnqueueDataStatusSummary>> GetEnqueueDataAsync(string sourceId, PagingFilter pagingFilter, CancellationToken ct = default)
        {
            // Empty strings are rejected as well as null, both as ArgumentNullException.
            if (string.IsNullOrEmpty(sourceId)) throw new ArgumentNullException(nameof(sourceId));
            ct.ThrowIfCancellationRequested();

            // The source id is escaped, so a value such as "a/b" stays one path segment ("a%2Fb")
            // instead of adding a level.
            var resource = $"{ApiVersionPrefix}/SourcingData/EnqueueDataBySourceId/{Uri.EscapeDataString(sourceId)}";
            Logger.LogInformation($"Retrieving enqueue-data from {CombineUri_(resource)}");
            // Authentication and headers are added asynchronously before the token is attached;
            // the request is only sent when a reply is awaited below.
            IRequest request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct)).WithCancellationToken(ct);

            // With a null filter the query carries neither Offset nor Limit.
            if (pagingFilter != null)
            {
                request = request
                    .WithArgument("Offset", pagingFilter.Offset)
                    .WithArgument("Limit", pagingFilter.Limit);
            }

            var result = await request.As<ALTEVO.Core.Paging.Contracts.CollectionResult<EdgeEnqueueDataStatusSummary>>();
            // A null body or null Items yields an empty array, so callers never receive null.
            return result?.Items ?? Array.Empty<EdgeEnqueueDataStatusSummary>();
        }

        /// <inheritdoc />
        public async Task<EdgeEnqueueDataStatusModel> GetEnqueueDataAsync(string sourceId, string queueItemId, bool acceptNotFound = false, CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(sourceId)) throw new ArgumentNullException(nameof(sourceId));
            if (string.IsNullOrEmpty(queueItemId)) throw new ArgumentNullException(nameof(queueItemId));
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/SourcingData/EnqueueDataBySourceId/{Uri.EscapeDataString(sourceId)}/status/{Uri.EscapeDataString(queueItemId)}";
            Logger.LogInformation($"Get enqueue-data status from {CombineUri_(resource)}");
            IRequest request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct)).WithCancellationToken(ct);

            // With acceptNotFound, a 404 is turned into a null result, and any other failing
            // status still throws.
            if (acceptNotFound)
            {
                // Library error handling is switched off so the 404 can be inspected instead of
                // thrown.
                request = request.WithOptions(ignoreHttpErrors: true);
                var result0 = await request.AsResponse();
                if (result0.Status != HttpStatusCode.NotFound)
                {
                    // Non-404 failures throw HttpRequestException here rather than the library's
                    // own exception that the default path raises.
                    result0.Message.EnsureSuccessStatusCode();
                    var result1 = await result0.As<EdgeEnqueueDataStatusModel>();
                    return result1;
                }

                return null;
            }
            // Default path: any failing status, 404 included, throws through the library's error
            // handling.
            var result = await request.As<EdgeEnqueueDataStatusModel>();
            return result;
        }

        /// <inheritdoc />
        public async Task<EdgeEnqueueDataStatusModel> StartEnqueueDataAsync(string sourceId, string operationId, EdgeDataCollection<EdgeDataRecord> dataCollection, CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(sourceId)) throw new ArgumentNullException(nameof(sourceId));
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/SourcingData/EnqueueDataBySourceId/{Uri.EscapeDataString(sourceId)}/start";
            Logger.LogInformation($"Sending enqueue-data to {CombineUri_(resource)}");
            // The collection is passed as the POST body; the reply describes the newly started
            // queue item.
            IRequest request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource, dataCollection), ct))
                .WithCancellationToken(ct);

            // The operation id travels as a query argument and is left out entirely when null or
            // empty.
            if (!string.IsNullOrEmpty(operationId))
            {
                request = request.WithArgument("operationId", operationId);
            }

            var data = await request.As<EdgeEnqueueDataStatusModel>();
            return data;
        }

        /// <inheritdoc />
        public async Task<EdgeEnqueueDataStatusModel> AppendEnqueueDataAsync(string sourceId, string queueItemId, EdgeDataCollection<EdgeDataRecord> dataCollection, CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(sourceId)) throw new ArgumentNullException(nameof(sourceId));
            if (string.IsNullOrEmpty(queueItemId)) throw new ArgumentNullException(nameof(queueItemId));
            ct.ThrowIfCancellationRequested();

            // Appends to an existing queue item named by queueItemId, so both ids are required and
            // escaped as separate segments.
            var resource = $"{ApiVersionPrefix}/SourcingData/EnqueueDataBySourceId/{Uri.EscapeDataString(sourceId)}/append/{Uri.EscapeDataString(queueItemId)}";
            Logger.LogInformation($"Appending enqueue-data to {CombineUri_(resource)}");
            IRequest request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource, dataCollection), ct))
                .WithCancellationToken(ct);

            var data = await request.As<EdgeEnqueueDataStatusModel>();
            return data;
        }
        /// <inheritdoc />
        public async Task<bool> CancelEnqueueDataAsync(string sourceId, string queueItemId, CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(sourceId)) throw new ArgumentNullException(nameof(sourceId));
            if (string.IsNullOrEmpty(queueItemId)) throw new ArgumentNullException(nameof(queueItemId));
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/SourcingData/EnqueueDataBySourceId/{Uri.EscapeDataString(sourceId)}/cancel/{Uri.EscapeDataString(queueItemId)}";
            Logger.LogInformation($"Cancel enqueue-data on {CombineUri_(resource)}");
            // Errors are ignored at the library level so the status code can be mapped to a
            // boolean below.
            IRequest request = (await AddAuthenticationAndHeaders(Client.DeleteAsync(resource), ct)).WithOptions(ignoreHttpErrors: true).WithCancellationToken(ct);

            var result = await request.AsMessage();
            // A 404 is reported as false, any success as true, and every other failing status
            // throws HttpRequestException.
            if (result.StatusCode == HttpStatusCode.NotFound)
            {
                return false;
            }

            result.EnsureSuccessStatusCode();
            return true;
        }

        /// <inheritdoc />
        [Obsolete("Prefer use StartEnqueueData/AppendEnqueueData instead.")]
        public Task<Guid> SendDataAsync(Guid sourceId, EdgeDataCollection<EdgeDataRecord> dataContract, CancellationToken ct = default)
        {
            // Both overloads share one sender; this one passes a null operation id so no query
            // argument is added.
            return SendDataExecAsync(sourceId, null, dataContract, ct);
        }

        /// <inheritdoc />
        [Obsolete("Prefer use StartEnqueueData/AppendEnqueueData instead.")]
        public Task<Guid> SendDataAsync(Guid sourceId, Guid operationId, EdgeDataCollection<EdgeDataRecord> dataContract, CancellationToken ct = default)
        {
            return SendDataExecAsync(sourceId, operationId, dataContract, ct);
        }

        private async Task<Guid> SendDataExecAsync(Guid sourceId, Guid? operationId, EdgeDataCollection<EdgeDataRecord> dataContract, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();

            // Posts to the same path that the paged overview reads with GET; only the HTTP method
            // tells the two apart.
            var resource = $"{ApiVersionPrefix}/SourcingData/EnqueueDataBySourceId/{Uri.EscapeDataString(sourceId.ToString())}";
            Logger.LogInformation($"Sending data to {CombineUri_(resource)}");
            IRequest request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource), ct))
                .WithBody(dataContract)
                .WithCancellationToken(ct);

            // Unlike StartEnqueueDataAsync, any Guid value, Guid.Empty included, is sent as
            // operationId here.
            if (operationId.HasValue)
            {
                request = request.WithArgument("operationId", operationId);
            }

            // The reply body is read directly as a Guid.
            var data = await request.As<Guid>();
            return data;
        }

        /// <inheritdoc />
        [Obsolete("Prefer use GetConfiguration with string parameter instead.")]
        public Task<DataSourceEdgeConfiguration> GetConfigurationAsync(Guid sourceId, CancellationToken ct = default)
        {
            // Guid.Empty counts as a missing id and is rejected with ArgumentNullException.
            if (sourceId == Guid.Empty) throw new ArgumentNullException(nameof(sourceId));
            // Delegates to the string overload with the default hyphenated Guid text, so both
            // overloads hit the same endpoint.
            return GetConfigurationAsync(sourceId.ToString(), ct);
        }

        /// <inheritdoc />
        public async Task<DataSourceEdgeConfiguration> GetConfigurationAsync(string sourceId, CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(sourceId)) throw new ArgumentNullException(nameof(sourceId));
            ct.ThrowIfCancellationRequested();

            // The source id is escaped into the path, matching the other source-scoped endpoints.
            var resource = $"{ApiVersionPrefix}/SourcingData/GetEdgeConfiguration/{Uri.EscapeDataString(sourceId)}";
            Logger.LogInformation($"Receiving configuration from {CombineUri_(resource)}");
            IRequest request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithCancellationToken(ct);

            var data = await request.As<DataSourceEdgeConfiguration>();
            return data;
        }

        /// <inheritdoc />
        public async Task<DataAgentEdgeConfiguration> ConfigureAgentAsync(DataAgentEdgeRegistration registration, CancellationToken ct = default)
        {
            // Only null is rejected; the registration's contents are sent as given in the POST
            // body.
            if (registration == null) throw new ArgumentNullException(nameof(registration));
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/SourcingData/ConfigureEdgeAgent";
            Logger.LogInformation($"Configuring agent from {CombineUri_(resource)}");
            IRequest request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource), ct))
                .WithBody(registration)
                .WithCancellationToken(ct);

            // The reply is read as the agent configuration returned for this registration.
            var data = await request.As<DataAgentEdgeConfiguration>();
            return data;
        }

        /// <inheritdoc />
        public async Task SetAgentStatusAsync(DataSourceEdgeStatus status, CancellationToken ct = default)
        {
            if (status == null) throw new ArgumentNullException(nameof(status));
            ct.ThrowIfCancellationRequested();

            // The agent code comes from options, not from the caller; only null is rejected, so an
            // empty code still produces a request to the bare SetAgentStatus/ path.
            var agentCode = Options.AgentCode ?? throw new ArgumentNullException(nameof(DataServiceAgentOptions.AgentCode));

            // This overload puts the agent code in the path, whereas the agent-status overload
            // below posts to the path without it.
            var resource = $"{ApiVersionPrefix}/SourcingData/SetAgentStatus/{Uri.EscapeDataString(agentCode)}";
            Logger.LogInformation($"Sending source status to {CombineUri_(resource)}");
            IRequest request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource), ct))
                .WithBody(status)
                .WithCancellationToken(ct);

            // Awaiting the message is what sends the request; no result is returned to the caller.
            var response = await request.AsMessage();
        }

        /// <inheritdoc />
        public async Task SetAgentStatusAsync(DataAgentEdgeStatus status, CancellationToken ct = default)
        {
            if (status == null) throw new ArgumentNullException(nameof(status));
            ct.ThrowIfCancellationRequested();

            // Same options lookup as the source-status overload, and the same null-only check.
            var agentCode = Options.AgentCode ?? throw new ArgumentNullException(nameof(DataServiceAgentOptions.AgentCode));
            // The caller's status object is changed in place: any agent code it carried is
            // overwritten with the configured one.
            status.AgentCode = agentCode;

            var resource = $"{ApiVersionPrefix}/SourcingData/SetAgentStatus";
            Logger.LogInformation($"Sending agent status to {CombineUri_(resource)}");
            IRequest request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource), ct))
                .WithBody(status)
                .WithCancellationToken(ct);

            // The request is sent by awaiting the message; nothing is returned.
            var response = await request.AsMessage();
        }
    }
}
