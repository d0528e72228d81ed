/*
 * Filter for looking up folders in a source application. It carries the requesting user's
 * authorization along with holder codes, a name search, a folder symbol and a folder number.
 */
using SYTANIA.IntegratorESSL.Contracts.Integrations;

namespace SYTANIA.IntegratorESSL.Contracts.Filters
{
    public class FoldersFilter
    {
        public string ApplicationSourceId { get; set; }
        public IntegrationAuthorizationModel Authorization { get; set; }
        public string HolderCodes { get; set; }
        public string NameSearch { get; set; }
        public string FolderSymbol { get; set; }
        public string FolderNumber { get; set; }
    }
}
