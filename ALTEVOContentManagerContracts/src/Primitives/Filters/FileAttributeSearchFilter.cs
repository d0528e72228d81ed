/*
 * Filter for a file attribute search, matching by attribute Code only.
 */
namespace ALTEVO.ContentManager.Contracts.Primitives.Filters
{
    public class FileAttributeSearchFilter
    {
        public string Code { get; set; }
    }
}
