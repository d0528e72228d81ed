/*
 * Holds one flag, IsCaptchaSuppress, for suppressing captcha validation.
 */
namespace ALTEVO.Core.ApiController.Captcha;

public class SuppressCaptchaValidatorModel
{
    public bool IsCaptchaSuppress { get; set; }
}
