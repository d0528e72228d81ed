/*
 * Deletes an organization's payer entry by sending an authenticated DELETE to
 * Organizations/Payer/{id}/Delete with the ICO in the query, and passes the response to
 * GetDeleteResultAsync for the bool result.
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

        public virtual async Task<bool> DeleteOrganizationPayerAsync(int idFenixDluznik, decimal fenixIco, CancellationToken ct = default)
        {
            // Zero is the only id rejected; negative values pass through into the path unchanged.
            if (idFenixDluznik == 0)
                throw new System.ArgumentNullException(nameof(idFenixDluznik));

            ct.ThrowIfCancellationRequested();

            string cUri = $"{ApiVersionPrefix}/Organizations/Payer/{Uri.EscapeDataString(idFenixDluznik.ToString())}/Delete?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

            Logger.LogInformation($"Deleting organization on {CombineUri(cUri)}");

            // The true passed to WithOptions is FluentHttpClient's ignore-HTTP-errors flag, so an
            // error status reaches GetDeleteResultAsync instead of throwing on send.
            IRequest request = (await AddAuthentication(Client.DeleteAsync(cUri), ct))
                .WithOptions(true)
                .WithCancellationToken(ct);

            return await GetDeleteResultAsync(request, ct);
        }

    }
}
