/*
 * Exchange ratio kinds valued 1, 2 and 4; no member has value 3.
 */
namespace ALTEVO.SubjectManager.Contracts.Enums
{
    public enum CurrencyExchangeRatioType
    {
        Sell = 1,
        Buy = 2,
        Middle = 4,
    }
}
