/*
 * A query carrying one mask string, answered with whether that mask parses.
 */
using ALTEVO.Core.Processing;

namespace SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Queries;

public class ValidMaskQuery : IQuery<bool>
{
    public ValidMaskQuery(string mask)
    {
        Mask = mask;
    }

    public string Mask { get; }
}
