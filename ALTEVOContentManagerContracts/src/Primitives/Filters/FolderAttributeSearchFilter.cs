/*
 * Filter for a folder attribute search, matching by attribute Code only.
 */
namespace ALTEVO.ContentManager.Contracts.Primitives.Filters
{
    public class FolderAttributeSearchFilter
    {
        public string Code { get; set; }
    }
}
