/*
 * Deletes a main organization record through the connector API. idFenixEkoSub goes into the path
 * and the ICO into the query, and GetDeleteResultAsync turns the authenticated DELETE's response
 * into a bool.
 */
#pragma warning disable CS8632

using System;
using ALTEVO.FenixAvaConnector.Contracts.AvaModels;
using Pathoschild.Http.Client;
using Microsoft.Extensions.Logging;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.FenixAvaConnector.Client
{
    public partial class FenixAvaConnectorClient
    {

        public virtual async Task<bool> DeleteOrganizationAsync(int idFenixEkoSub, decimal fenixIco, CancellationToken ct = default)
        {
            // A zero id is rejected before a URI is built or a request is made.
            if (idFenixEkoSub == 0)
                throw new System.ArgumentNullException(nameof(idFenixEkoSub));

            ct.ThrowIfCancellationRequested();

            // For id 7 and ICO 12345678 this gives
            // {prefix}/Organizations/7/Delete?fenixIco=12345678.
            string cUri = $"{ApiVersionPrefix}/Organizations/{Uri.EscapeDataString(idFenixEkoSub.ToString())}/Delete?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

            Logger.LogInformation($"Deleting organization on {CombineUri(cUri)}");

            IRequest request = (await AddAuthentication(Client.DeleteAsync(cUri), ct))
                .WithOptions(true)
                .WithCancellationToken(ct);

            return await GetDeleteResultAsync(request, ct);
        }
    }
}
