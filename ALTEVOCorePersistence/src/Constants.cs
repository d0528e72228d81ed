/*
 * Holds a shared compile-time constant, a default database name prefix.
 */
namespace ALTEVO.Core.Persistence;

public class Constants
{
    public const string DefaultDatabaseNamePrefix = "ASP";
}
