/*
 * Holds a generic Id; the debugger shows only the property, not its backing field.
 */
using System.Diagnostics;

namespace ALTEVO.Core.Domain.Contracts;

public class EntityModel<TKey>
{
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private TKey? _id = default;

    public TKey? Id
    {
        get => this._id;
        set => this._id = value;
    }
}
