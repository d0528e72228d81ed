using System;

namespace ALTEVO.SubjectManager.Contracts.Enums
{
    /// <summary>
    /// Members marked Obsolete with error set to true fail compilation when used. Their numbers
    /// stay reserved; do not reuse 1 or 4.
    /// </summary>
    public enum WellKnownOrganizationRelationshipType
    {
        // Nabídnout implementation
        [Obsolete("Don't use it, it will be remove in future see: AVAS-3447", true)]
        Customer = 1,

        // Nabídnout dodavatele. Funkce online katalog pro zakoupení aplikací.
        Supplier = 2,

        // Implementace = On behalf of organization can request on behalf of another organization
        SolutionPartner = 3,

        // Partner vývojové zprostředkování
        [Obsolete("Don't use it, it will be remove in future see: AVAS-3447", true)]
        DevelopmentPartner = 4,

        // Federace
        Federation = 5,
    }
}
