/*
 * Person relation kinds: Contact is 1, Employee is 2.
 */
namespace ALTEVO.SubjectManager.Contracts.Enums
{
    public enum WellKnownPersonRelationType
    {
        Contact = 1,
        Employee = 2,
    }
}
