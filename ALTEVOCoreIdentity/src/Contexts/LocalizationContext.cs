/*
 * Holds the language code for one scope, taken either from a principal's claims or given directly.
 * The interface's default language is always the fixed "en-US" constant.
 */
using AltevoIdentity = ALTEVO.Core.Identity;
using System.Security.Claims;

namespace ALTEVO.Core.Identity.Contexts;

public class LocalizationContext : ILocalizationContext
{
    public static readonly string DefaultLanguageCode = "en-US";

    public LocalizationContext(ClaimsPrincipal user)
    {
        LanguageCode = user.GetLanguageCode();
    }

    /// <summary>
    /// A null code is stored as is, with no fallback to the default here.
    /// </summary>
    public LocalizationContext(string? languageCode)
    {
        LanguageCode = languageCode;
    }

    public string? LanguageCode { get; }

    #region ILocalizationContext implementation

    string ILocalizationContext.DefaultLanguageCode => LocalizationContext.DefaultLanguageCode;

    #endregion
}
