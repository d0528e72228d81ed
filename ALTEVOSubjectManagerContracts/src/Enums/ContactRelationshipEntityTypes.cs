/*
 * String names of the two entity kinds a contact relationship can reference.
 */
namespace ALTEVO.SubjectManager.Contracts.Enums
{
    public static class ContactRelationshipEntityTypes
    {
        public const string Person = "Person";

        public const string Organization = "Organization";
    }
}
