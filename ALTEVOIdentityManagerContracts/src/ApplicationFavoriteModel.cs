/*
 * One favorite application of an account, with an integer Position and a string entity id.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using ALTEVO.Core.Domain.Contracts;

    public class ApplicationFavoriteModel : BaseEntityModel<string>
    {
        public string AccountId { get; set; }
        public string ApplicationCode { get; set; }
        public int Position { get; set; }
    }
}
