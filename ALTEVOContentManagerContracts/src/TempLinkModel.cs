/*
 * Temporary link model with a summary of the linked file attached.
 */
namespace ALTEVO.ContentManager.Contracts
{
    public class TempLinkModel : TempLinkModelBase
    {
        public FileModelSummary File { get; set; }
    }
}
