/*
 * Update request for a favorite whose only field is AfterApplicationCode.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class ApplicationFavoriteModelUpdate
    {
        public string AfterApplicationCode { get; set; }
    }
}
