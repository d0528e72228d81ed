/*
 * Request to add a favorite; it carries only the application code.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class ApplicationFavoriteModelCreate
    {
        public string ApplicationCode { get; set; }
    }
}
