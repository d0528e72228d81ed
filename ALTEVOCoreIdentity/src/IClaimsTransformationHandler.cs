using System.Security.Claims;
using System.Threading.Tasks;

namespace ALTEVO.Core.Identity
{
	/// <summary>
	/// Transformador de claims para el ClaimsPrincipal del RequestSecurityContext.
	/// Utilizado por el dispatcher en el Impersonate para establecer los nuevos claims del usuario impersonificado.
	/// </summary>
	public interface IClaimsTransformationHandler
	{
		/// <summary>
		/// Returns the principal used in place of the input; the impersonation dispatcher applies
		/// it.
		/// </summary>
		Task<ClaimsPrincipal> HandleTransformation(ClaimsPrincipal principal);
	}
}
