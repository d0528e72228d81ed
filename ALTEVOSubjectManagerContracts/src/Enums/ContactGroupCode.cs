/*
 * Holds the string code and fixed identifier string of the general contact group.
 */
namespace ALTEVO.SubjectManager.Contracts.Enums
{
    public static class ContactGroupCode
    {
        public const string General = "General";
        public const string GeneralId = "b6cd95c9-c6d4-4e22-bb3f-a7ca614df967";
    }
}
