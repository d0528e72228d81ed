/*
 * Holds the solution-partner payload of an organization relationship as read, create and update
 * shapes, each extending the matching generic data model and carrying only an application code.
 * Every constructor sets the inherited Type to its own class name, giving each shape a distinct
 * value.
 */
namespace ALTEVO.SubjectManager.Contracts.Model
{
#pragma warning disable S3253 // CP Kód mate NamespaceName.ClassName formát
    public class OrganizationRelationshipSolutionPartnerDataModel : OrganizationRelationshipDataModel
#pragma warning restore S3253 // CP Kód mate NamespaceName.ClassName formát
    {
        public OrganizationRelationshipSolutionPartnerDataModel()
        {
            // Runs after the base constructor, so this overrides whatever Type the base assigns.
            Type = "OrganizationRelationshipSolutionPartnerDataModel";
        }

        /// <summary>
        /// No validation attributes, so null is accepted here.
        /// </summary>
        public string ApplicationCode { get; set; }
    }

#pragma warning disable S3253 // CP Kód mate NamespaceName.ClassName formát
    public class OrganizationRelationshipSolutionPartnerDataModelCreate : OrganizationRelationshipDataModelCreate
#pragma warning restore S3253 // CP Kód mate NamespaceName.ClassName formát
    {
        public OrganizationRelationshipSolutionPartnerDataModelCreate()
        {
            Type = "OrganizationRelationshipSolutionPartnerDataModelCreate";
        }

        public string ApplicationCode { get; set; }
    }

#pragma warning disable S3253 // CP Kód mate NamespaceName.ClassName formát
    public class OrganizationRelationshipSolutionPartnerDataModelUpdate : OrganizationRelationshipDataModelUpdate
#pragma warning restore S3253 // CP Kód mate NamespaceName.ClassName formát
    {
        public OrganizationRelationshipSolutionPartnerDataModelUpdate()
        {
            Type = "OrganizationRelationshipSolutionPartnerDataModelUpdate";
        }

        public string ApplicationCode { get; set; }
    }
}
