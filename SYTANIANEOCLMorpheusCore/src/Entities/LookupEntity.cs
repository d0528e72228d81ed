/*
 * Lookup entry with a code, a numeric type, an order and localized names, stamped with its last
 * modifier when it is created.
 */
using ALTEVO.Core.Localization;
using System.Security.Claims;

namespace SYTANIA.NEO.CL.Morpheus.Core.Entities;

public class LookupEntity : ObservableEntity<string>
{
    #region Constructors

    public LookupEntity() { }

    /// <summary>
    /// New entries start active, and the base constructor records the creating user and time.
    /// </summary>
    public LookupEntity(string id, ClaimsPrincipal user, string code
        , int type) : base(id, user)
    {
        Code = code;
        Type = type;
        IsActive = true;
    }

    #endregion

    public string Code { get; protected set; }

    public long Order { get; set; }

    public int Type { get; protected set; }

    public LocalizedValue<string> Name { get; set; }

    public LocalizedValue<string> Shortname { get; set; }

    public bool IsActive { get; set; }

    public bool IsDefault { get; set; }

    /// <summary>
    /// MemberwiseClone copies fields shallowly, so Name and Shortname stay shared with the
    /// original.
    /// </summary>
    public LookupEntity DeepCopy() => (LookupEntity)MemberwiseClone();

}
