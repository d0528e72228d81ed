/*
 * A user as supplied by an integration. It holds login, personal number, name and titles, as well
 * as functional place, organization unit and file node, each given as an id or code plus a display
 * name. It also holds a state.
 */
using System;

namespace SYTANIA.IntegratorESSL.Contracts.Integrations.Users
{
    public class IntegrationUserModel
    {
        public string Id { get; set; }
        public string Login { get; set; }
        public string PersonalNumber { get; set; }
        public string Name { get; set; }
        public string Surname { get; set; }
        public string TitleBefore { get; set; }
        public string TitleAfter { get; set; }
        public string FunctionalPlaceCode { get; set; }
        public string FunctionalPlaceName { get; set; }
        public string OrganizationUnitId { get; set; }
        public string OrganizationUnit { get; set; }
        public string FileNodeId { get; set; }
        public string FileNode { get; set; }
        public string State { get; set; }
        /// <summary>
        /// Created and Completed are non-nullable DateTime values, so any one that is not set holds
        /// DateTime.MinValue.
        /// </summary>
        public DateTime Created { get; set; }
        public DateTime Completed { get; set; }
    }
}
