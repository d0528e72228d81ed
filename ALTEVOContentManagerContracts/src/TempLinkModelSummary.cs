/*
 * Temporary link summary: only the base link fields, without the file.
 */
namespace ALTEVO.ContentManager.Contracts
{
    public class TempLinkModelSummary : TempLinkModelBase
    {
    }
}
