/*
 * Settings for initializing main tenant data: connection string, database prefixes, main tenant
 * id, batch size and excluded collections.
 */
namespace ALTEVO.IdentityManager.Contracts.Config
{
    public class TenantInitMainDataOptions
    {
        /// <summary>
        /// Sets BatchSize to 100 and prefixes to "ASP" and "FS"; the exclusion arrays remain null.
        /// </summary>
        public TenantInitMainDataOptions()
        {
            BatchSize = 100;
            DatabasePrefix = "ASP";
            GridFsDatabasePrefix = "FS";
        }

        public string ConnectionString { get; set; }
        public string DatabasePrefix { get; set; }
        public string GridFsDatabasePrefix { get; set; }
        public string MainTenantId { get; set; }
        public int BatchSize { get; set; }
        public string[] ExcludeCollectionPrefixes { get; set; }
        public string[] ExcludeCollections { get; set; }
    }
}
