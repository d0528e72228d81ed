namespace ALTEVO.Core.Identity
{
	/// <summary>
	/// Contexto sobre internacionalización.
	/// </summary>
	public interface ILocalizationContext
	{
		/// <summary>
		/// Identificador del idioma a utilizar para la consulta de datos.
		/// </summary>
		string LanguageCode { get; }

		/// <summary>
		/// Fallback language when LanguageCode is not applicable.
		/// </summary>
		string DefaultLanguageCode { get; }
	}
}
