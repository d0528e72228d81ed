/*
 * Base for organization query models, holding the shared Code, which validation requires to be
 * non-empty.
 */
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.DataService.Contracts.Queries;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class OrganizationModelBase : BaseEntityModel<DataServiceQueryId>
    {
        [Required]
        public string Code { get; set; }

    }
}
