/*
 * Holds configuration section names for tenant and master database and GridFS connections;
 * RepoFactory passes the tenant and master database names when it creates contexts.
 */
namespace ALTEVO.Core.Multitenancy.MongoDb
{
    public class RepoFactoryOptions
    {
        public string TenantOptionsSectionName { get; set; } = "MongoDbConnectionOptions";
        public string TenantGridFsOptionsSectionName { get; set; } = "GridFsConnectionOptions";
        public string MasterOptionsSectionName { get; set; } = "MasterConnectionOptions";
        public string MasterGridFsOptionsSectionName { get; set; } = "MasterGridFsConnectionOptions";
    }
}
