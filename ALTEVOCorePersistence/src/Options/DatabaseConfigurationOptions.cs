/*
 * Plain options bag holding a database connection string and database name.
 */
namespace ALTEVO.Core.Persistence.Options;

public class DatabaseConfigurationOptions
{
    public string ConnectionString { get; set; }
    public string DatabaseName { get; set; }
}
