/*
 * String codes for contact types, paralleling ContactValueType except that this set uses Url where
 * the enum has WebPage.
 */
namespace ALTEVO.SubjectManager.Contracts.Enums
{
    public static class ContactTypeCode
    {
        public const string Custom = "Custom";
        public const string Email = "Email";
        public const string PhoneNumber = "PhoneNumber";
        public const string PersonRef = "PersonRef";
        public const string Url = "Url";
    }
}
