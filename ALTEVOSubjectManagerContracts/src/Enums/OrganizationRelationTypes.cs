/*
 * Upper-case string codes for organization relation types, one per member name of
 * WellKnownOrganizationRelationshipType, including the Customer and DevelopmentPartner members
 * that enum marks obsolete.
 */
using ALTEVO.SubjectManager.Contracts;

namespace ALTEVO.SubjectManager.Contracts.Enums
{
    public static class OrganizationRelationTypes
    {
        public const string Customer = "CUSTOMER";

        public const string Supplier = "SUPPLIER";

        public const string SolutionPartner = "SOLUTIONPARTNER";

        public const string DevelopmentPartner = "DEVELOPMENTPARTNER";

        public const string Federation = "FEDERATION";
    }
}
