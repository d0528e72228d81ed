/*
 * Calls the content manager's FileAttributes endpoints to delete one file attribute by id, search
 * files that carry an attribute, and update an attribute's value. Each method checks its required
 * arguments, then the cancellation token, builds a path under ApiVersionPrefix and logs the
 * combined URI. It then passes the call through AddAuthenticationAndHeaders and attaches the
 * application code, the accessLevel query argument, the token and the default retry policy before
 * sending. The methods share no state beyond the client members they read.
 */
using ALTEVO.Connector.Connector;
using ALTEVO.Core.ApiConnector;
using ALTEVO.ContentManager.Connector.Options;
using ALTEVO.ContentManager.Contracts;
using ALTEVO.ContentManager.Contracts.Primitives.Filters;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using Microsoft.Extensions.Logging;
using System;
using System.Net;
using System.Threading;
using System.Threading.Tasks;

using ALTEVO.Core.ApiConnector.Extensions;
using System.Net.Http;

namespace ALTEVO.ContentManager.Connector
{
    public partial class ContentManagerClient
    {
        public async Task<bool> DeleteAttributeFromFileAsync(string applicationCode, DataAccessLevel accessLevel, string id, CancellationToken ct = default)
        {
            // An empty id is rejected with the same ArgumentNullException as a null one, and this
            // happens before the cancellation token is checked.
            if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));

            ct.ThrowIfCancellationRequested();
            // EscapeDataString keeps the id inside a single path segment; for example "a/b"
            // becomes "a%2Fb".
            var uri = $"{ApiVersionPrefix}/FileAttributes/{Uri.EscapeDataString(id)}";
            Logger.LogInformation($"Delete file attribute to {CombineUri(uri)}");

            var req = await AddAuthenticationAndHeaders(Client.DeleteAsync(uri), ct);
            var request = req.WithApplicationCode(applicationCode).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct).AddDefaultRetryPolicy();
            var response = await request.AsMessage();
            // Only 204 No Content counts as deleted and returns true.
            if (response.StatusCode == HttpStatusCode.NoContent)
            {
                return true;
            }
            // Any other success status, such as 200, falls through and returns false. A failure
            // status makes EnsureSuccessStatusCode throw HttpRequestException.
            response.EnsureSuccessStatusCode();
            return false;
        }

        public async Task<CollectionResult<FileAttributeModelSearchResult>> GetAndSearchFilesWithAttributeAsync(string applicationCode, DataAccessLevel accessLevel, FileAttributeSearchFilter? searchFilter, bool includeValue, PagingFilter? pagingFilter, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();
            var uri = $"{ApiVersionPrefix}/FileAttributes/Search";
            Logger.LogInformation($"Get files with attribute from {CombineUri(uri)}");

            var req = await AddAuthenticationAndHeaders(Client.GetAsync(uri), ct);
            var request = req.WithApplicationCode(applicationCode).WithArgument("accessLevel", accessLevel).WithArgument("includeValue", includeValue).WithCancellationToken(ct).AddDefaultRetryPolicy();
            // A null search filter sends no Code argument, and Code is the only value taken from
            // the filter.
            if (searchFilter != null)
            {
                request = request.WithArgument(nameof(FileAttributeSearchFilter.Code), searchFilter.Code);
            }
            // Offset and Limit are sent together when a paging filter is given; with none, neither
            // is sent.
            if (pagingFilter != null)
            {
                request = request.WithArgument(nameof(PagingFilter.Offset), pagingFilter.Offset).WithArgument(nameof(PagingFilter.Limit), pagingFilter.Limit);
            }
            var response = await request.As<CollectionResult<FileAttributeModelSearchResult>>();
            return response;
        }

        public async Task<FileAttributeModel> UpdateAttributeFromFileAsync(string applicationCode, DataAccessLevel accessLevel, string id, FileAttributeModelUpdate model, CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));
            // Both the id and the update body are required, so neither check can be skipped to
            // send a partial request.
            if (model == null) throw new ArgumentNullException(nameof(model));

            ct.ThrowIfCancellationRequested();
            var uri = $"{ApiVersionPrefix}/FileAttributes/{Uri.EscapeDataString(id)}";
            Logger.LogInformation($"Update file attribute value to {CombineUri(uri)}");

            // The update body goes as the PUT content, while the escaped id selects the attribute
            // in the path.
            var req = await AddAuthenticationAndHeaders(Client.PutAsync(uri, model), ct);
            var request = req.WithApplicationCode(applicationCode).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct).AddDefaultRetryPolicy();
            var response = await request.As<FileAttributeModel>();
            return response;
        }
    }
}
