/*
 * Carries the federation payload of an organization relationship in three shapes, read, create and
 * update, each extending the matching generic relationship data model. All three hold the same
 * five values: source and target tenant ids, source and target role codes, and the allowed request
 * kinds. Each constructor writes its own class name into the inherited Type property, so the three
 * shapes carry different Type strings.
 */
using ALTEVO.SubjectManager.Contracts.Enums;

namespace ALTEVO.SubjectManager.Contracts.Model
{
#pragma warning disable S3253 // CP Kód mate NamespaceName.ClassName formát
    public class OrganizationRelationshipFederationDataModel : OrganizationRelationshipDataModel
#pragma warning restore S3253 // CP Kód mate NamespaceName.ClassName formát
    {
        public OrganizationRelationshipFederationDataModel()
        {
            // A derived constructor body runs after the base constructor, so this value replaces
            // any Type the base sets; a later setter or object initializer can still overwrite it.
            Type = "OrganizationRelationshipFederationDataModel";
        }

        public string SourceTenantId { get; set; }

        public string TargetTenantId { get; set; }

        public string SourceRoleCode { get; set; }

        public string TargetRoleCode { get; set; }

        /// <summary>
        /// Nullable flags value; 3 allows both interactive and noninteractive requests.
        /// </summary>
        public FederationAllowedRequestType? AllowedRequestType { get; set; }
    }

#pragma warning disable S3253 // CP Kód mate NamespaceName.ClassName formát
    public class OrganizationRelationshipFederationDataModelCreate : OrganizationRelationshipDataModelCreate
#pragma warning restore S3253 // CP Kód mate NamespaceName.ClassName formát
    {
        public OrganizationRelationshipFederationDataModelCreate()
        {
            Type = "OrganizationRelationshipFederationDataModelCreate";
        }

        public string SourceTenantId { get; set; }

        public string TargetTenantId { get; set; }

        public string SourceRoleCode { get; set; }

        public string TargetRoleCode { get; set; }

        public FederationAllowedRequestType? AllowedRequestType { get; set; }
    }

#pragma warning disable S3253 // CP Kód mate NamespaceName.ClassName formát
    public class OrganizationRelationshipFederationDataModelUpdate : OrganizationRelationshipDataModelUpdate
#pragma warning restore S3253 // CP Kód mate NamespaceName.ClassName formát
    {
        public OrganizationRelationshipFederationDataModelUpdate()
        {
            Type = "OrganizationRelationshipFederationDataModelUpdate";
        }

        public string SourceTenantId { get; set; }

        public string TargetTenantId { get; set; }

        public string SourceRoleCode { get; set; }

        public string TargetRoleCode { get; set; }

        public FederationAllowedRequestType? AllowedRequestType { get; set; }
    }
}
