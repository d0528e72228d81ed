/*
 * Deletes the legal form types held for one ICO by sending an authenticated DELETE, and leaves the
 * bool result to GetDeleteResultAsync.
 */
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

        public virtual async Task<bool> DeleteLegalFormTypesAsync(decimal fenixIco, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            // Only the ICO says what is removed; for 12345678 the path is
            // {prefix}/LegalFormTypes/Delete?fenixIco=12345678.
            string cUri = $"{ApiVersionPrefix}/LegalFormTypes/Delete?fenixIco={Uri.EscapeDataString(fenixIco.ToString())}";

            Logger.LogInformation($"Deleting legal form types on {CombineUri(cUri)}");

            IRequest request = (await AddAuthentication(Client.DeleteAsync(cUri), ct))
                            .WithOptions(true)
                            .WithCancellationToken(ct);

            return await GetDeleteResultAsync(request, ct);
        }

    }
}
