/*
 * Contract for captcha tokens: a pass check, raw result data, a score check against an action, and
 * runtime replacement of the secret key.
 */
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Newtonsoft.Json.Linq;

namespace ALTEVO.Core.ApiController.Captcha;

public interface ICaptchaValidator
{
    Task<bool> IsCaptchaPassedAsync(string token);

    Task<JObject> GetCaptchaResultDataAsync(string token);

    void UpdateSecretKey(string key);

    Task<bool> ValidateUserScoreAsync(string token, string action);
}
