/*
 * Google reCAPTCHA configuration: site and secret keys, per-action settings keyed by string, and a
 * suppression URL. Actions stays null unless it is configured.
 */
using System.Collections.Generic;

namespace ALTEVO.Core.ApiController.Options
{
    public class GoogleReCaptchaOptions
    {
        public string SiteKey { get; set; }

        public string SecretKey { get; set; }

        public Dictionary<string, GoogleReCaptchaActionOptions> Actions { get; set; }

        public string SuppressCaptchaValidatorUrl { get; set; }

        public GoogleReCaptchaOptions()
        {

        }
    }
}
