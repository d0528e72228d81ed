/*
 * Gives controllers a shortcut that returns HTTP 403 with the Messages.CaptchaError text as the
 * body.
 */
using ALTEVO.Core.ApiController.Resources;
using Microsoft.AspNetCore.Http;
using Microsoft.AspNetCore.Mvc;

namespace ALTEVO.Core.ApiController.Extensions
{
    public static class ControllerBaseExtensions
    {
        
        public static ObjectResult CaptchaError(this ControllerBase controller)
        {
            return controller.StatusCode(StatusCodes.Status403Forbidden, Messages.CaptchaError);
        }

    }
}
