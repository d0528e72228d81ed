/*
 * Maps a one-character legal form code onto a code-list item. The item gets a fixed Code, a Czech
 * name under cs-CZ, and a TypeId whose first segment repeats the Code.
 */
using ALTEVO.Core.Localization;
namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class LegalFormType : CodeListItem
    {
        /// <summary>
        /// Leaves Name unassigned and marks the item Unspecified with an empty Code.
        /// </summary>
        public LegalFormType()
        {
            Code = string.Empty;
            TypeId = "Unspecified.LegalFormType.00000000-0000-0000-0000-000000000000";
        }
        public LegalFormType(string code)
        {
            // Comparisons are exact and case-sensitive. "P" or "0" yields LegalEntity, "F" yields
            // NaturalPerson, and "S" or "1" yields PrivatePerson. Anything else, including "p",
            // "2" or null, falls to Unspecified.
            if (code == "P" || code == "0")
            {
                Code = "LegalEntity";
                Name = new LocalizedValue<string>(("cs-CZ", "Právnická osoba"));
                TypeId = "LegalEntity.LegalFormType.00000000-0000-0000-0000-000000000000";
            }
            else if (code == "F")
            {
                Code = "NaturalPerson";
                Name = new LocalizedValue<string>(("cs-CZ", "Fyzická osoba"));
                TypeId = "NaturalPerson.LegalFormType.00000000-0000-0000-0000-000000000000";
            }
            else if (code == "S" || code == "1")
            {
                Code = "PrivatePerson";
                Name = new LocalizedValue<string>(("cs-CZ", "Soukromá osoba"));
                TypeId = "PrivatePerson.LegalFormType.00000000-0000-0000-0000-000000000000";
            }
            else
            {
                Code = "Unspecified";
                Name = new LocalizedValue<string>(("cs-CZ", "Nezjištěno"));
                TypeId = "Unspecified.LegalFormType.00000000-0000-0000-0000-000000000000";
            }

        }
        public string TypeId { get; set; }
    }
}
