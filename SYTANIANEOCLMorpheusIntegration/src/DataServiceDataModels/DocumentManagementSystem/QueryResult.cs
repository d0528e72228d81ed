/*
 * Declares read models for a document management domain: documents, their files and folders, and
 * small lookup records for agenda, state, validation type, approval type and relation type, plus
 * records that tie documents to approvals and to other documents. Every class derives from
 * DataServiceQueryExtendedResult and carries a static DataIntegrationModelId that identifies its
 * model. Links between records are nested result objects rather than ids, so a query result can
 * hold a whole graph, such as file to document to folder to parent folder. Almost all properties
 * are nullable, so absent fields and links stay null.
 */
using ALTEVO.Core.Localization;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceDataModels.HumanResources;
using ALTEVO.DataService.Contracts.Queries;
using ALTEVO.DataService.Edge.Contracts.DataTypes;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceDataModels.DocumentManagementSystem;

/*****************************************************/
/*         DocumentManagementSystem.Document         */
/*****************************************************/
public class DocumentQueryResult : DataServiceQueryExtendedResult
{
    /// <summary>
    /// Model id passed when a document is fetched by record id.
    /// </summary>
    public static Guid DataIntegrationModelId = new Guid("48a72196-22fb-489a-9c99-8a2531dd73c4");
    
    /// <summary>
    /// Each link property holds a full result of the linked type, so the agenda, state, approval,
    /// validation and folder objects carry their own Code, Name and other fields, or are null when
    /// absent.
    /// </summary>
    public DocumentAgendaQueryResult? Agenda { get; set; }
    
    public DateTime? ApprovalDate { get; set; }
    
    public DocumentApprovalTypeQueryResult? Approved { get; set; }
    
    /// <summary>
    /// Name and Description are LocalizedValue&lt;string&gt;, while Metadata is a single plain
    /// string that nothing in these models parses.
    /// </summary>
    public LocalizedValue<string>? Description { get; set; }
    
    public DocumentStateQueryResult? DocumentState { get; set; }
    
    public FolderQueryResult? Folder { get; set; }
    
    public string? Metadata { get; set; }
    
    public LocalizedValue<string>? Name { get; set; }
    
    public DateTime? PublicationDate { get; set; }
    
    public DocumentValidationTypeQueryResult? Valid { get; set; }
    
    /// <summary>
    /// ValidFrom and ValidTo are separate nullable dates, and nothing here checks that one comes
    /// before the other, so either end of the range can be open.
    /// </summary>
    public DateTime? ValidFrom { get; set; }
    
    public DateTime? ValidTo { get; set; }
    
    /// <summary>
    /// Version is a decimal, so fractional versions are kept as sent.
    /// </summary>
    public decimal? Version { get; set; }
}

/*****************************************************/
/*            DocumentManagementSystem.File          */
/*****************************************************/
public class FileQueryResult : DataServiceQueryExtendedResult
{
    /// <summary>
    /// Model id passed when a file is fetched by record id.
    /// </summary>
    public static Guid DataIntegrationModelId = new Guid("162dfb83-3a9b-47aa-93bb-1ce4d69bcb57");
    
    public string? Code { get; set; }
    
    /// <summary>
    /// The link runs from file to document only, because DocumentQueryResult has no collection of
    /// files.
    /// </summary>
    public DocumentQueryResult? Document { get; set; }
    
    /// <summary>
    /// The file's size is not read from this object; it is kept in the separate FileContentLenght
    /// field below.
    /// </summary>
    public FileReference? FileContent { get; set; }
    
    /// <summary>
    /// Spelling of this property is part of the record's field name; renaming it changes the mapped
    /// field.
    /// </summary>
    public decimal? FileContentLenght { get; set; }
    
    public LocalizedValue<string>? Name { get; set; }
}

/*****************************************************/
/*         DocumentManagementSystem.Folder           */
/*****************************************************/
public class FolderQueryResult : DataServiceQueryExtendedResult
{
    /// <summary>
    /// This id is static, so all folders share one value, which is never set per record.
    /// </summary>
    public static Guid DataIntegrationModelId = new Guid("e07e8761-62c7-44f9-b334-bede6b899847");
    
    public string? Code { get; set; }
    
    public LocalizedValue<string>? Name { get; set; }
    
    public LocalizedValue<string>? Description { get; set; }
    
    public string? Metadata { get; set; }
    
    /// <summary>
    /// Self-reference allows a folder chain of any depth.
    /// </summary>
    public FolderQueryResult? ParentFolder { get; set; }
}

/*****************************************************/
/*         DocumentManagementSystem.DocumentAgenda           */
/*****************************************************/
public class DocumentAgendaQueryResult : DataServiceQueryExtendedResult
{
    /// <summary>
    /// Agenda, state, validation type, approval type and relation type have the same shape, a Code
    /// with localized Name and Description, and are reached through link properties on other
    /// records.
    /// </summary>
    public static Guid DataIntegrationModelId = new Guid("7039ebda-4fae-47d1-8f9a-b3a76ababe69");
    
    public string? Code { get; set; }
    
    public LocalizedValue<string>? Description { get; set; }
    
    public LocalizedValue<string>? Name { get; set; }
}

/*****************************************************/
/*         DocumentManagementSystem.DocumentState           */
/*****************************************************/
public class DocumentStateQueryResult : DataServiceQueryExtendedResult
{
    public static Guid DataIntegrationModelId = new Guid("94d3e8a8-8733-41d1-a791-5ca3b08a26df");
    
    public string? Code { get; set; }
    
    public LocalizedValue<string>? Description { get; set; }
    
    public LocalizedValue<string>? Name { get; set; }
}

/*****************************************************/
/*    DocumentManagementSystem.DocumentValidationType           */
/*****************************************************/
public class DocumentValidationTypeQueryResult : DataServiceQueryExtendedResult
{
    public static Guid DataIntegrationModelId = new Guid("352d787e-605f-4bb5-b4ef-a404077afe9c");
    
    public string? Code { get; set; }
    
    public LocalizedValue<string>? Description { get; set; }
    
    public LocalizedValue<string>? Name { get; set; }
}

/*****************************************************/
/*         DocumentManagementSystem.DocumentApprovalTypeQueryResult       */
/*****************************************************/
public class DocumentApprovalTypeQueryResult : DataServiceQueryExtendedResult
{
    /// <summary>
    /// This type is used in two places: the Approved property of a document and the Approved
    /// property of an approval status record.
    /// </summary>
    public static Guid DataIntegrationModelId = new Guid("f9873593-605a-4e7f-af8b-99150b3ddc37");
    
    public string? Code { get; set; }
    
    public LocalizedValue<string>? Description { get; set; }
    
    public LocalizedValue<string>? Name { get; set; }
}

/*****************************************************/
/*  DocumentManagementSystem.DocumentApprovalStatus  */
/*****************************************************/
public class DocumentApprovalStatusQueryResult : DataServiceQueryExtendedResult
{
    public static Guid DataIntegrationModelId = new Guid("437b9cea-d7f2-42f1-9a8a-1d982f94c527");
    
    /// <summary>
    /// Unlike the document's approval date, this one is not nullable and defaults when absent.
    /// </summary>
    public DateTime ApprovalDate { get; set; }
    
    public DocumentApprovalTypeQueryResult? Approved { get; set; }
    
    /// <summary>
    /// Approver is the only link in these models to the HumanResources namespace, and it holds the
    /// full employee detail result rather than a key.
    /// </summary>
    public EmployeeDetailQueryResult? Approver { get; set; }
    
    /// <summary>
    /// The approval status points to the document, but the document holds only an approval type and
    /// no list of statuses, so nothing here limits a document to one approval record.
    /// </summary>
    public DocumentQueryResult? Document { get; set; }
}

/*****************************************************/
/*       DocumentManagementSystem.DocumentRelationType               */
/*****************************************************/
public class DocumentRelationTypeQueryResult : DataServiceQueryExtendedResult
{
    public static Guid DataIntegrationModelId = new Guid("234a225d-cfb6-4e30-b568-4c536d5e5977");
    
    public string? Code { get; set; }
    
    public LocalizedValue<string>? Description { get; set; }
    
    public LocalizedValue<string>? Name { get; set; }
}

/*****************************************************/
/*       DocumentManagementSystem.DocumentRelation               */
/*****************************************************/
public class DocumentRelationQueryResult : DataServiceQueryExtendedResult
{
    public static Guid DataIntegrationModelId = new Guid("56a76ae8-4f2e-460c-90a7-4d5c0c107276");
    
    /// <summary>
    /// Document and RelatedDocument are both full document results, and their order gives the
    /// relation its direction. Type holds the kind of relation, and nothing here stops both sides
    /// from being the same document.
    /// </summary>
    public DocumentQueryResult? Document { get; set; }
    
    public DocumentQueryResult? RelatedDocument { get; set; }
    
    public DocumentRelationTypeQueryResult? Type { get; set; }
}
