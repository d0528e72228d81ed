namespace ALTEVO.Core.Multitenancy.Contracts;

/// <summary>
/// Which data scope a call reads or writes. The parts come from several versions of this enum;
/// this one holds every name their callers use. Default is 0, the value of the many
/// "= default" parameters. It travels by name (query argument, Enum.Parse).
/// </summary>
public enum DataAccessLevel
{
    Default = 0,
    Auto,
    Tenant,
    Master,
    Shared,
    OtherTenant,
    Any,
    Organization,
    OnlyNotOpen,
    Application,
    ViewAll,
    Read,
    ReadOnly,
    Write,
    ReadWrite
}
