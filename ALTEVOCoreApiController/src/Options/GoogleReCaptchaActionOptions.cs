/*
 * Per-action reCAPTCHA settings, holding a single minimum score threshold.
 */
namespace ALTEVO.Core.ApiController.Options
{
    public class GoogleReCaptchaActionOptions
    {
        public double MinScore { get; set; }

        public GoogleReCaptchaActionOptions()
        {

        }
    }
}
