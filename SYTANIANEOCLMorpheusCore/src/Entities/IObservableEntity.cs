/*
 * Keyed entity contract exposing who last modified it and when, plus Touched taking an optional
 * user.
 */
using ALTEVO.Core.Domain;
using System.Security.Claims;

namespace SYTANIA.NEO.CL.Morpheus.Core.Entities;

public interface IObservableEntity<Tkey> : IEntity<Tkey> {
    string ModifiedBy { get; }

    DateTime ModifiedOn { get; }

    void Touched(ClaimsPrincipal? user);
}
