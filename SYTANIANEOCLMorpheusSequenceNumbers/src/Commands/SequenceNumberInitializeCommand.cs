/*
 * An immutable request to set up a sequence counter for an application, agenda, sub-agenda and
 * year, with an optional mask.
 */
using ALTEVO.Core.Processing;

namespace SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Commands;

public class SequenceNumberInitializeCommand : ICommand<bool>
{
    public SequenceNumberInitializeCommand(string applicationCode, string agendaId, string subAgenda, string year,
        long? sequenceNumber, string mask)
    {
        ApplicationCode = applicationCode;
        AgendaId = agendaId;
        SubAgenda = subAgenda;
        Year = year;
        SequenceNumber = sequenceNumber;
        Mask = mask;
    }

    public string ApplicationCode { get; }
    public string AgendaId { get; }
    public string SubAgenda { get; }
    public string Year { get; }
    /// <summary>
    /// Nullable, so a caller may leave out the starting number; what an omitted value means is left
    /// to the handler.
    /// </summary>
    public long? SequenceNumber { get; }
    public string Mask { get; }
}
