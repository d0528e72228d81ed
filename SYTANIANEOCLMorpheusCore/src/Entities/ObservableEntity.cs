/*
 * Entity base that records who last changed it and when, taking the name from a claims principal.
 */
using ALTEVO.Core.Domain;
using SYTANIA.NEO.CL.Morpheus.Core.Extensions;
using System.Security.Claims;

namespace SYTANIA.NEO.CL.Morpheus.Core.Entities;

public class ObservableEntity<TKey> : Entity<TKey>, IObservableEntity<TKey> 
{
    #region Constructors

    protected ObservableEntity() { }

    /// <summary>
    /// A null user is rejected up front, so every entity built this way has its modifier set from a
    /// principal.
    /// </summary>
    protected ObservableEntity(TKey id, ClaimsPrincipal user) : base(id)
    {
        if(user == null)
            throw new ArgumentNullException(nameof(user));

        Touched(user);
    }

    #endregion

    public string ModifiedBy { get; protected set; }

    public DateTime ModifiedOn { get; protected set; }

    public virtual void Touched(ClaimsPrincipal user)
    {
        ModifiedBy = user.GetNameValueFromPrincipal();
        // The timestamp is stored in UTC.
        ModifiedOn = DateTime.UtcNow;
    }
}
