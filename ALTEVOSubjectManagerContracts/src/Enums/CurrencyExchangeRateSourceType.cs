/*
 * Sources of currency exchange rates; CNB, value 1, is the only member.
 */
namespace ALTEVO.SubjectManager.Contracts.Enums
{
    public enum CurrencyExchangeRateSourceType
    {
        CNB = 1,
    }
}
