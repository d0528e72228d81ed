/*
 * Defines connector operations that send or delete organizations, legal form types, documents,
 * files, document agenda and state code lists, and folders. Every method is asynchronous and takes
 * a mandant code and an optional CancellationToken. All but one return an external id together
 * with an entity type.
 */
namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public interface IDataIntegrationConnector
    {
        #region Organization
        Task<(string externalId, string entityType)> SendOrganizationAsync(Organization organization, string mandantCode, CancellationToken ct = default);
        Task<(string externalId, string entityType)> DeleteOrganizationAsync(Organization organization, string mandantCode, CancellationToken ct = default);

        //LegalFormType methods
        Task<(string externalId, string entityType)> SendLegalFormTypesAsync(List<LegalFormType> legalFormTypes, string mandantCode, CancellationToken ct = default);
        Task<(string externalId, string entityType)> DeleteLegalFormTypesAsync(List<LegalFormType> legalFormTypes, string mandantCode, CancellationToken ct = default);
        /// <summary>
        /// The only lookup here. It returns just the external id for a legal form type code,
        /// without an entity type.
        /// </summary>
        Task<string> GetLegalFormTypeExternalIdByCodeAsync(string code, string mandantCode, CancellationToken ct = default);
        #endregion
        #region Document
        Task<(string externalId, string entityType)> SendDocumentAsync(Document document, string mandantCode, CancellationToken ct = default);
        Task<(string externalId, string entityType)> DeleteDocumentAsync(Document document, string mandantCode, CancellationToken ct = default);
        Task<(string externalId, string entityType)> SendFileAsync(File document, string mandantCode, CancellationToken ct = default);
        /// <summary>
        /// Methods that take a list still return a single (externalId, entityType) pair, not one
        /// pair per item.
        /// </summary>
        Task<(string externalId, string entityType)> SendDocumentAgendaTypesAsync(List<DocumentAgenda> documentAgendaTypes, string mandantCode, CancellationToken ct = default);
        Task<(string externalId, string entityType)> SendDocumentStateTypesAsync(List<DocumentState> documentStateTypes, string mandantCode, CancellationToken ct = default);
        #endregion
        #region Folder
        Task<(string externalId, string entityType)> SendFolderDataAsync(Folder folder, string mandantCode, CancellationToken ct = default);
        #endregion
    }
}
