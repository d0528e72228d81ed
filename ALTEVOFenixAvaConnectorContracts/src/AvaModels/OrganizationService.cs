/*
 * Builds an organization external id through FenixConnectorService, choosing the entity prefix
 * from the identifier. poh_dluznik keeps its own name, and every other value, such as ess_spis,
 * maps to kdf_ekosub.
 */
namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class OrganizationService
    {
        public static string CreateExtrenalIdFromEntityOrganization(string recordIdFenix, ExternalEntityIdentifier externalEntityIdentifier, string mandantCode, Guid sourceId)
        {
            string recordIDFenix = ExternalEntityIdentifier.kdf_ekosub.ToString();
            switch (externalEntityIdentifier)
            {
                case ExternalEntityIdentifier.poh_dluznik:
                    recordIDFenix = ExternalEntityIdentifier.poh_dluznik.ToString();
                    break;
                default:
                    recordIDFenix = ExternalEntityIdentifier.kdf_ekosub.ToString();
                    break;
            }

            // The caller's record id, mandant code and source id pass through unchanged, with
            // "Organization" as the entity type.
            return FenixConnectorService.CreateExternalIdFromIdFenixEntityIDSourceID(recordIDFenix, recordIdFenix, mandantCode, "Organization", sourceId);
        }
    }
}
