/*
 * Builds a document external id by handing the ess_dokument identifier name, the record id, the
 * mandant code, the entity name Document and the source id to the shared connector helper.
 */
namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels;

public class DocumentService
{
    public static string CreateExternalIdFromEntityDocument(string recordIdFenix, string mandantCode, Guid sourceId)
    {
        // ToString yields the enum member name, ess_dokument, which is passed on as text.
        var enExternalIdentifier = ExternalEntityIdentifier.ess_dokument.ToString();
        return FenixConnectorService.CreateExternalIdFromIdFenixEntityIDSourceID(enExternalIdentifier, recordIdFenix,
            mandantCode, "Document", sourceId);
    }
}
