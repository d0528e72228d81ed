/*
 * Groups authorized applications into favorite, recommended and recent lists for one response.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using ALTEVO.IdentityManager.Contracts.Navigation;
    using System.Collections.Generic;

    public class ApplicationListModel
    {
        /// <summary>
        /// All three lists start empty, so callers can add items directly and serialization yields
        /// empty arrays rather than null.
        /// </summary>
        public ApplicationListModel()
        {
            this.Favorites = new List<AuthorizedApplicationModel>();
            this.Recommended = new List<AuthorizedApplicationModel>();
            this.Recent = new List<AuthorizedApplicationModel>();
        }

        public ICollection<AuthorizedApplicationModel> Favorites { get; set; }
        public ICollection<AuthorizedApplicationModel> Recommended { get; set; }
        public ICollection<AuthorizedApplicationModel> Recent { get; set; }
    }
}
