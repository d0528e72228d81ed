/*
 * Supplier payload of an organization relationship, built like the solution-partner payload: read,
 * create and update shapes over the matching generic data models, each holding one application
 * code. Constructors store the class name in the inherited Type, so each shape reports a different
 * Type string.
 */
namespace ALTEVO.SubjectManager.Contracts.Model
{
#pragma warning disable S3253 // CP Kód mate NamespaceName.ClassName formát
    public class OrganizationRelationshipSupplierDataModel : OrganizationRelationshipDataModel
#pragma warning restore S3253 // CP Kód mate NamespaceName.ClassName formát
    {
        public OrganizationRelationshipSupplierDataModel()
        {
            // Set after the base constructor runs; assigning Type later through its setter
            // replaces it.
            Type = "OrganizationRelationshipSupplierDataModel";
        }

        /// <summary>
        /// No validation attributes, so null passes here.
        /// </summary>
        public string ApplicationCode { get; set; }
    }

#pragma warning disable S3253 // CP Kód mate NamespaceName.ClassName formát
    public class OrganizationRelationshipSupplierDataModelCreate : OrganizationRelationshipDataModelCreate
#pragma warning restore S3253 // CP Kód mate NamespaceName.ClassName formát
    {
        public OrganizationRelationshipSupplierDataModelCreate()
        {
            Type = "OrganizationRelationshipSupplierDataModelCreate";
        }

        public string ApplicationCode { get; set; }
    }

#pragma warning disable S3253 // CP Kód mate NamespaceName.ClassName formát
    public class OrganizationRelationshipSupplierDataModelUpdate : OrganizationRelationshipDataModelUpdate
#pragma warning restore S3253 // CP Kód mate NamespaceName.ClassName formát
    {
        public OrganizationRelationshipSupplierDataModelUpdate()
        {
            Type = "OrganizationRelationshipSupplierDataModelUpdate";
        }

        public string ApplicationCode { get; set; }
    }
}
