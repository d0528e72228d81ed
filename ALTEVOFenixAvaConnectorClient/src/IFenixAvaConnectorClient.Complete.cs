using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.FenixAvaConnector.Contracts.AvaModels;
using ALTEVO.FenixAvaConnector.Contracts.FenixModels;
using System;
using System.Collections.Generic;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.FenixAvaConnector.Client
{
    /// <summary>
    /// Klient pro FenixAva API
    /// </summary>
    public interface IFenixAvaConnectorClient:IApiClient
    {
        #region Folder

        /// <summary>
        /// Publikuje adresář do Eko spisu.
        /// </summary>
        /// <param name="fenixIco"></param>
        /// <param name="idEssFolder"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<FolderModel> PublishFolderDataAsync(decimal fenixIco, int idEssFolder, CancellationToken ct = default);

        /// <summary>
        /// Returns every folder matching the filter for the given fenixIco, with no paging
        /// parameter, unlike the document and organization lists.
        /// </summary>
        Task<IList<FolderModelDetail>> GetAllFolderAsync(decimal fenixIco, FolderFilterRequest filter, CancellationToken ct = default);
        #endregion

        #region Documents

        /// <summary>
        /// Vrátí seznam dokumentů v Elki.
        /// </summary>
        /// <param name="pagingFilter"></param>
        /// <param name="fenixIco"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<IList<DocumentModelSummary>> GetDocumentsAsync(decimal fenixIco, PagingFilter pagingFilter, CancellationToken ct = default);

        /// <summary>
        /// Vrátí seznam dokumentů v Elki.
        /// </summary>
        /// <param name="pagingFilter"></param>
        /// <param name="fenixIco"></param>
        /// <returns></returns>
        IList<DocumentModelSummary> GetDocuments(PagingFilter pagingFilter, decimal fenixIco);

        /// <summary>
        /// Vrátí dokument podle GUID
        /// </summary>
        /// <param name="recordId"></param>
        /// <param name="baseEntityFilter"></param>
        /// <param name="fenixIco"></param>
        /// <param name="acceptNotFound"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<DocumentModel> GetDocumentByIdAsync(Guid recordId, BaseEntityFilter baseEntityFilter, decimal fenixIco, bool acceptNotFound = false, CancellationToken ct = default);

        /// <summary>
        /// Publikuje dokument do Fenixu.
        /// </summary>
        /// <param name="idEssDocument"></param>
        /// <param name="model"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<DocumentModel> PublishDocumentDataAsync(int idEssDocument, FenixDocumentPublishRequestModel model, CancellationToken ct = default);

        /// <summary>
        /// Zařadí dokumenty do spisu
        /// </summary>
        /// <param name="idEssDocument"></param>
        /// <param name="idEssFolder"></param>
        /// <param name="fenixIco"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<DocumentPutInFolderModelResult> PutDocumentInFolder(int idEssDocument, int idEssFolder, decimal fenixIco, CancellationToken ct = default);

        /// <summary>
        /// Stáhne spisovou značku dokumentu z Fenixu.
        /// </summary>
        /// <param name="idEssDocument"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<string> GetDocumentReferenceNumberAsync(int idEssDocument, CancellationToken ct = default);

        /// <summary>
        /// Smaže dokument.
        /// </summary>
        /// <param name="idEssDocument"></param>
        /// <param name="fenixIco"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<bool> DeleteDocumentAsync(int idEssDocument, decimal fenixIco, CancellationToken ct = default);

        /// <summary>
        /// Publikuje agendy.
        /// </summary>
        /// <param name="fenixIco"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<CollectionResult<DocumentAgendaModel>> PublishDocumentAgendaDataAsync(decimal fenixIco, CancellationToken ct = default);

        /// <summary>
        /// Publikuje stavy.
        /// </summary>
        /// <param name="fenixIco"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<CollectionResult<DocumentStateModel>> PublishDocumentStateDataAsync(decimal fenixIco, CancellationToken ct = default);

        #endregion

        #region Organization

        /// <summary>
        /// Vrátí seznam organizací v Elki.
        /// </summary>
        /// <param name="pagingFilter"></param>
        /// <param name="fenixIco"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<IList<OrganizationModelSummary>> GetOrganizationsAsync(PagingFilter pagingFilter, decimal fenixIco, CancellationToken ct = default);

        /// <summary>
        /// Vrátí seznam organizací v Elki.
        /// </summary>
        /// <param name="pagingFilter"></param>
        /// <param name="fenixIco"></param>
        /// <returns></returns>
        IList<OrganizationModelSummary> GetOrganizations(PagingFilter pagingFilter, decimal fenixIco);

        /// <summary>
        /// Vrátí organizaci podle GUID
        /// </summary>
        /// <param name="recordId"></param>
        /// <param name="baseEntityFilter"></param>
        /// <param name="fenixIco"></param>
        /// <param name="acceptNotFound"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<OrganizationModel> GetOrganizationByIdAsync(Guid recordId, BaseEntityFilter baseEntityFilter, decimal fenixIco, bool acceptNotFound = false, CancellationToken ct = default);

        /// <summary>
        /// Vrátí organizaci podle kódu
        /// </summary>
        /// <param name="code"></param>
        /// <param name="fenixIco"></param>
        /// <param name="acceptNotFound"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<OrganizationModel> GetOrganizationByCodeAsync(string code, decimal fenixIco, bool acceptNotFound = false, CancellationToken ct = default);

        /// <summary>
        /// Publikuje do Fenixu subjekt - Ekoobal.
        /// </summary>
        /// <param name="idFenixEkoSub"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<OrganizationModel> PublishOrganizationDataAsync(int idFenixEkoSub, CancellationToken ct = default);

        /// <summary>
        /// Publikuje do Fenixu subjekt - Ekoobal.
        /// </summary>       
        /// <param name="idFenixEkoSub"></param>
        /// <returns></returns>
        OrganizationModel PublishOrganizationData(int idFenixEkoSub);

        /// <summary>
        /// Publikuje do Fenixu subjekt - Dlužník.
        /// </summary>
        /// <param name="idFenixDluznik"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<OrganizationModel> PublishOrganizationPayerDataAsync(int idFenixDluznik, CancellationToken ct = default);

        /// <summary>
        /// Smaže organizaci.
        /// </summary>
        /// <param name="idFenixEkoSub"></param>
        /// <param name="fenixIco"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<bool> DeleteOrganizationAsync(int idFenixEkoSub, decimal fenixIco, CancellationToken ct = default);

        /// <summary>
        /// Smaže organizaci - dlužník.
        /// </summary>
        /// <param name="idFenixDluznik"></param>
        /// <param name="fenixIco"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<bool> DeleteOrganizationPayerAsync(int idFenixDluznik, decimal fenixIco, CancellationToken ct = default);


        #endregion

        #region LegalForm

        /// <summary>
        /// Vrátí seznam právních forem z dat Fenix
        /// </summary>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<IList<LegalFormTypeModel>> GetLegalFormTypesAsync(PagingFilter pagingFilter, decimal fenixIco, CancellationToken ct = default);

        /// <summary>
        /// Vrátí právní formu podle kódu
        /// </summary>
        /// <param name="code"></param>
        /// <param name="fenixIco"></param>
        /// <param name="acceptNotFound"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<LegalFormTypeModel> GetLegalFormTypeByCodeAsync(string code, decimal fenixIco, bool acceptNotFound = false, CancellationToken ct = default);

        /// <summary>
        /// Publikuje právní formy.
        /// </summary>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<CollectionResult<LegalFormTypeModel>> PublishLegalFormTypesDataAsync(CancellationToken ct = default);

        /// <summary>
        /// Smaže právní formy.
        /// </summary>
        /// <param name="fenixIco"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<bool> DeleteLegalFormTypesAsync(decimal fenixIco, CancellationToken ct = default);
 
        #endregion

        #region Files

        /// <summary>
        /// Vrátí soubor podle externího ID.
        /// </summary>
        /// <param name="externalId"></param>
        /// <param name="fenixIco"></param>
        /// <param name="acceptNotFound"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<FileModel> GetFileByExternalIdAsync(string externalId, decimal fenixIco, bool acceptNotFound = false, CancellationToken ct = default);

        /// <summary>
        /// Publikuje soubor v Fenixu.
        /// </summary>
        /// <param name="idFenixEssSoubor"></param>
        /// <param name="model"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<FileModel> PublishEssFileDataAsync(int idFenixEssSoubor, FenixSouborPublishRequestModel model, CancellationToken ct = default);
        #endregion

        #region Dispatch

        /// <summary>
        /// Vytvoří odeslání dokumentu v Ekospisu
        /// </summary>
        /// <param name="documentRecordId"></param>
        /// <param name="requestModel"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<bool?> CreateDispatchAsync(string documentRecordId, FenixDispatchCreateRequestModel requestModel, CancellationToken ct = default);

        /// <summary>
        /// Akceptuje nebo zamítá odeslání. 
        /// V dataobsahu lze předat důvod zamítnutí.
        /// </summary>
        /// <param name="fenixIco"></param>
        /// <param name="idEssDocument"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<bool?> PublishDispatchAsync(decimal fenixIco, int idEssDocument, CancellationToken ct = default);

        #endregion

        #region Subject

        /// <summary>
        /// Publikuje existující subjekt identifikovaný pomocí IdEssSubjekt. Vrací se kód běhu, žádná data.
        /// V dataobsahu je nutné předat ID i IČ subjektu.        
        /// </summary>
        /// <param name="idEssSubjekt"></param>
        /// <param name="subjektModel"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<bool?> PublishSubjectAsync(int idEssSubjekt, FenixSubjectModelPublish subjektModel, CancellationToken ct = default);

        /// <summary>
        /// Vytvoří pro subjekt adresu.
        /// </summary>
        /// <param name="fenixIco"></param>
        /// <param name="idEssSubjekt"></param>
        /// <param name="addressToCreate"></param>
        /// <param name="ct"></param>
        /// <returns></returns>
        Task<bool?> CreateSubjectAddressAsync(decimal fenixIco, int idEssSubjekt, FenixSubjectAddressModelCreate addressToCreate, CancellationToken ct = default);
        #endregion

    }
}
