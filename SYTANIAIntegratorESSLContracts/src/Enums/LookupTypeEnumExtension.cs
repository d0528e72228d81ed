/*
 * Converts a lookup type to its underlying integer; for example, IntegrationResult gives 8.
 */
namespace SYTANIA.IntegratorESSL.Contracts.Enums
{
    public static class LookupTypeEnumExtension
    {
        public static int ToInt(this LookupTypeEnum entity)
        {
            return (int)entity;
        }
    }
}
