/*
 * Numeric contact value kinds, numbered one to five from Custom upward.
 */
namespace ALTEVO.SubjectManager.Contracts.Enums
{
    public enum ContactValueType
    {
        Custom = 1,
        Email = 2,
        PhoneNumber = 3,
        WebPage = 4,
        PersonRef = 5,
    }
}
