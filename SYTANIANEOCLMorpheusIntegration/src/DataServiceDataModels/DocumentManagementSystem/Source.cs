/*
 * Defines the document and file payloads sent to the data service. The document and file clients
 * wrap each payload in an edge record, keyed by Id and OrganizationCode, and leave the record's
 * data empty when Deleted is set.
 */
using ALTEVO.Core.Localization;
using ALTEVO.DataService.Edge.Contracts.DataTypes;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceDataModels.DocumentManagementSystem;

public class DocumentSource : BaseSource
{
    public DateTime? ApprovalDate { get; set; }
    
    public IncomingLookupObject? Approved { get; set; }
    
    public LocalizedValue<string>? Description { get; set; }
    
    public IncomingLookupObject? DocumentAgenda { get; set; }
    
    public IncomingLookupObject? DocumentState { get; set; }
    
    public string? Metadata { get; set; }
    
    public LocalizedValue<string>? Name { get; set; }
    
    public DateTime? PublicationDate { get; set; }
    
    public IncomingLookupObject? Valid { get; set; }
    
    public DateTime? ValidFrom { get; set; }
    
    public DateTime? ValidTo { get; set; }
    
    public decimal? Version { get; set; }
    
    /// <summary>
    /// When set, it must parse as a Guid, because the document client then uses it as the record's
    /// reference id in place of Id.
    /// </summary>
    public string? ReferenceId { get; set; }
}

public class FileSource : BaseSource
{
    public string? Code { get; set; }
    
    public IncomingLookupObject? Document { get; set; }
    
    public FileReference? FileContent { get; set; }
    
    public decimal? FileContentLenght { get; set; }
    
    public LocalizedValue<string>? Name { get; set; }
}
