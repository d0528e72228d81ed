/*
 * Trial registration input carrying a single Code string.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class TrialRegisterModel
    {
        public string Code { get; set; }
    }
}
