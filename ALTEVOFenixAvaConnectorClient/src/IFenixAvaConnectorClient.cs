using ALTEVO.FenixAvaConnector.Contracts.FenixModels;
using Pathoschild.Http.Client;

namespace ALTEVO.FenixAvaConnector.Client;

/// <summary>
/// Client for working with ALTEVO.FenixAvaConnectorApi.
/// </summary>
public partial interface IFenixAvaConnectorClient
{
    /// <summary>
    /// Create request to erase document on the Fenix.
    /// </summary>
    /// <param name="idEssDocument">IdEssDocument</param>
    /// <returns>True if success</returns>
    Task<bool> DeleteDocumentAsync(decimal fenixIco, int idEssDocument, CancellationToken ct = default);

    /// <summary>
    /// Create address of the subject on the Fenix.
    /// </summary>
    /// <param name="idEssSubjekt">Identification number of the subject</param>
    /// <param name="addressToCreate">Address to create</param>
    /// <param name="ct">Cancellation Token</param>
    /// <returns>Response about operation</returns>
    Task<bool?> CreateSubjectAddressAsync(decimal fenixIco, int idEssSubjekt, FenixSubjectAddressModelCreate addressToCreate, CancellationToken ct = default);
}
