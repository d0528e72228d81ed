/*
 * Declares status contracts for queued items: a queue item id and operation id, joined with a
 * Fenix table name and record id, with one name member added per kind. It also declares the enum
 * whose member names become external-id prefixes.
 */
using ALTEVO.Core.Localization;
using System.ComponentModel.DataAnnotations;
namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    #region Interfaces
    public interface IEdgeEnqueueDataStatus
    {
        string QueueItemId { get; set; }
        string OperationId { get; set; }
    }

    public interface IFenixRecordIdentifier
    {
        string FenixTableName { get; set; }
        int FenixRecordId { get; set; }
    }
    public interface IDocumentEdgeEnqueueDataStatus : IEdgeEnqueueDataStatus, IFenixRecordIdentifier
    {
        LocalizedValue<string> DocumentName { get; set; }
    }

    public interface IFolderEdgeEnqueueDataStatus : IEdgeEnqueueDataStatus, IFenixRecordIdentifier
    {
        LocalizedValue<string> FolderName { get; set; }
    }

    public interface IFileEdgeEnqueueDataStatus : IEdgeEnqueueDataStatus, IFenixRecordIdentifier
    {
        LocalizedValue<string> FileName { get; set; }
    }

    public interface IOrganizationEdgeEnqueueDataStatus : IEdgeEnqueueDataStatus, IFenixRecordIdentifier
    {
        string OrganizationName { get; set; }
    }

    #endregion

    #region Enums
    /// <summary>
    /// Member names are read through ToString() as external-id prefixes: Folder uses ess_spis,
    /// Organization uses kdf_ekosub, and OrganizationService uses poh_dluznik. Renaming a member
    /// therefore changes every id built from it.
    /// </summary>
    public enum ExternalEntityIdentifier
    {
        kdf_ekosub,
        poh_dluznik,
        ess_dokument,
        soubory,
        ess_soubor,
        uzivatel,
        ess_fronta,
        ess_spis,
        ess_subjekt,
        ess_adresa,
        ess_zasilka

    }
    #endregion
}
