/*
 * A stored sequence counter scoped to an organization. It is keyed by application code, agenda,
 * sub-agenda and year.
 */
using System.Security.Claims;
using ALTEVO.Core.Domain;

namespace SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Entities;

public class SequenceNumber : BaseEntityOrganization<string>
{
    public SequenceNumber()
    {
    }
    
    public SequenceNumber(string id, ClaimsPrincipal user, string organizationId)
        : base(id, user, organizationId, null)
    {
    }
    
    public string ApplicationCode { get; set; }
    public string AgendaId { get; set; }
    public string SubAgenda { get; set; }
    /// <summary>
    /// The MongoDB repository increments this by one on each generate call and returns the document
    /// as it is after the update.
    /// </summary>
    public long LastSequenceNumber { get; set; }
    public string Mask { get; set; }
    public string Year { get; set; }
    public string Name { get; set; }
}
