/*
 * Deletes a Fenix organization record through the connector API. It sends an authenticated DELETE
 * whose query carries both the debtor id and the ICO, and lets GetDeleteResultAsync turn the
 * response into a bool.
 */
#pragma warning disable CS8632

using System;
using ALTEVO.FenixAvaConnector.Contracts.AvaModels;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.FenixAvaConnector.Client
{
    public partial class FenixAvaConnectorClient
    {
        public virtual async Task<bool> DeleteFenixOrganizationAsync(int idFenixDluznik, decimal fenixIco, CancellationToken ct = default)
        {
            // A zero id is rejected before any URI is built or logged.
            if (idFenixDluznik == 0)
                throw new System.ArgumentNullException(nameof(idFenixDluznik));

            ct.ThrowIfCancellationRequested();

            // For id 42 and ICO 12345678 this gives
            // {prefix}/FenixOrganizations/Delete?idFenixDluznik=42&fenixIco=12345678.
            string cUri = $"{ApiVersionPrefix}/FenixOrganizations/Delete?idFenixDluznik={Uri.EscapeDataString(idFenixDluznik.ToString())}&fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";


            Logger.LogInformation($"Deleting organization on {CombineUri(cUri)}");

            IRequest request = (await AddAuthentication(Client.DeleteAsync(cUri), ct))
                .WithOptions(true)
                .WithCancellationToken(ct);

            return await GetDeleteResultAsync(request, ct);
        }
    }
}
