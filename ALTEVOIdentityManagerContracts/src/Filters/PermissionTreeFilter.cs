/*
 * Text-based filter; AnyCondition returns true only when Text is neither null nor empty.
 */
namespace ALTEVO.IdentityManager.Contracts.Filters
{
    public class PermissionTreeFilter
    {
        public string? Text { get; set; }

        public static PermissionTreeFilter Default = new PermissionTreeFilter();

        public bool AnyCondition()
        {
            return !string.IsNullOrEmpty(Text);
        }
    }
}
