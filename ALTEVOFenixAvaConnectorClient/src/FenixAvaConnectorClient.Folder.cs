/*
 * Reads the folders of one ICO with an authenticated GET and returns the deserialized list,
 * turning an optional filter into query arguments on top of paging. The request is built step by
 * step: authentication, then paging, then the cancellation token, then one argument per non-empty
 * filter field. Only after that is it sent.
 */
#pragma warning disable CS8632

using System;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.FenixAvaConnector.Contracts.AvaModels;
using System.Threading.Tasks;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;
using System.Collections.Generic;
using System.Linq;
using System.Threading;

namespace ALTEVO.FenixAvaConnector.Client
{
    public partial class FenixAvaConnectorClient : SecuredApiClientBase<Options.FenixAvaConnectorClientOptions, Core.ApiConnector.IConnectorTokenProvider>, IFenixAvaConnectorClient
    {

        public virtual async Task<IList<FolderModelDetail>> ReadFoldersAsync(decimal fenixIco, FolderFilterRequest? filter = null, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            // The ICO goes into the path unescaped, in the decimal's default string form.
            string cUri = $"{ApiVersionPrefix}/Folders/{fenixIco}";

            Logger.LogInformation($"Retrieving folders from {CombineUri(cUri)}");

            // Paging comes from filter.pagingFilter, which is null when no filter is given.
            IRequest request = ClientHelper.WithPagingFilter(await AddAuthentication(Client.GetAsync(cUri), ct), filter?.pagingFilter)
                .WithCancellationToken(ct);


            // Each optional field is added only when it is non-empty, so a null filter, a null
            // folderFilter or empty strings add no arguments. Argument names use the dotted form
            // folderFilter.X.
            if (!string.IsNullOrEmpty(filter?.folderFilter?.ApplicationSourceId))
                request = request.WithArgument("folderFilter.ApplicationSourceId", filter.folderFilter.ApplicationSourceId);

            // The four authorization fields are looked at only when the Authorization object
            // itself is set, and each is added on its own.
            if (filter?.folderFilter?.Authorization != null)
            {
                if (!string.IsNullOrEmpty(filter.folderFilter.Authorization.Email))
                    request = request.WithArgument("folderFilter.Authorization.Email", filter.folderFilter.Authorization.Email);
                if (!string.IsNullOrEmpty(filter.folderFilter.Authorization.LastName))
                    request = request.WithArgument("folderFilter.Authorization.LastName", filter.folderFilter.Authorization.LastName);
                if (!string.IsNullOrEmpty(filter.folderFilter.Authorization.FirstName))
                    request = request.WithArgument("folderFilter.Authorization.FirstName", filter.folderFilter.Authorization.FirstName);
                if (!string.IsNullOrEmpty(filter.folderFilter.Authorization.ID))
                    request = request.WithArgument("folderFilter.Authorization.ID", filter.folderFilter.Authorization.ID);
            }

            if (!string.IsNullOrEmpty(filter?.folderFilter?.HolderCodes))
                request = request.WithArgument("folderFilter.HolderCodes", filter.folderFilter.HolderCodes);

            if (!string.IsNullOrEmpty(filter?.folderFilter?.NameSearch))
                request = request.WithArgument("folderFilter.NameSearch", filter.folderFilter.NameSearch);

            if (!string.IsNullOrEmpty(filter?.folderFilter?.FolderSymbol))
                request = request.WithArgument("folderFilter.FolderSymbol", filter.folderFilter.FolderSymbol);

            if (!string.IsNullOrEmpty(filter?.folderFilter?.FolderNumber))
                request = request.WithArgument("folderFilter.FolderNumber", filter.folderFilter.FolderNumber);

            // The request is sent here; the earlier lines only configured it.
            var response = await request.AsResponse();
            // A failing status becomes an ApiException that carries the raw response body.
            if (!response.IsSuccessStatusCode)
            {
                var errorContent = await response.AsString();
                throw new ApiException(response, errorContent);
            }

            // A null body yields an empty array instead of null, so callers can iterate the result
            // without a null check.
            return await response.As<IList<FolderModelDetail>>() ?? Array.Empty<FolderModelDetail>();
        }

    }

}
