/*
 * String names for where an integration process started, taken from nameof.
 */
namespace SYTANIA.NEO.CL.Morpheus.Integration.Enums;

public static class IntegrationProcessSourceEnum
{
    public static string Consumer = nameof(Consumer);
    public static string Controller = nameof(Controller);
}
