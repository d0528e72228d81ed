/*
 * Code-and-order pair used as an embedded lookup value, with copying and value-based equality.
 */
namespace SYTANIA.NEO.CL.Morpheus.Core.Entities;

public class EmbeddedLookupEntity
{
    public EmbeddedLookupEntity()
    {
    }

    public EmbeddedLookupEntity(string code, long order)
    {
        this.Code = code;
        this.Order = order;
    }

    public string Code { get; set; }
    public long Order { get; set; }

    /// <summary>
    /// Both members are a string and a long, so this memberwise clone shares no mutable state with
    /// the source.
    /// </summary>
    public EmbeddedLookupEntity DeepCopy()
        => (EmbeddedLookupEntity)this.MemberwiseClone();

    public override bool Equals(object? obj)
    {
        if (obj == null || !(obj is EmbeddedLookupEntity))
            return false;

        var mm = obj as EmbeddedLookupEntity;
        // Two instances are equal only when both Code, compared by ordinal string equality, and
        // Order match.
        if (mm == null || !Code.Equals(mm.Code) || Order != mm.Order)
            return false;
        return true;
    }

}
