/*
 * Builds folder search requests. FolderFilterRequest pairs a FolderFilter, which holds search
 * terms and the requester's AuthorizationModel, with a PagingFilter for paging.
 */
using ALTEVO.Core.Paging.Contracts.Filters;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class AuthorizationModel
    {
        public string UserName { get; set; }
        public string Email { get; set; }
        public string LastName { get; set; }
        public string FirstName { get; set; }
        public string ID { get; set; }
    }
    public class FolderFilter
    {
        public string ApplicationSourceId { get; set; }
        public AuthorizationModel Authorization { get; set; }
        /// <summary>
        /// Holder codes arrive as a single string, not a list.
        /// </summary>
        public string HolderCodes { get; set; }
        public string NameSearch { get; set; }
        public string FolderSymbol { get; set; }
        public string FolderNumber { get; set; }
    }

    public class FolderFilterRequest
    {
        public FolderFilter folderFilter { get; set; }

        public PagingFilter pagingFilter { get; set; }
    }
}
