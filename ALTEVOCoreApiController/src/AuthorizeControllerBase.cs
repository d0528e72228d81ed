using Microsoft.AspNetCore.Http;
using Microsoft.Extensions.Options;
using System.Security.Claims;
using Microsoft.AspNetCore.Mvc;
using Microsoft.Extensions.Logging;
using Microsoft.AspNetCore.Authorization;

namespace ALTEVO.Core.ApiController
{
    // Shortcut alias for authorized api controllers
    [Authorize(AuthenticationSchemes = "Bearer")]
    [Microsoft.AspNetCore.Mvc.ApiController]
    public abstract class AuthorizeControllerBase : ControllerBase
    {
        /// <summary>
        /// Default ctor for derived controllers
        /// </summary>
        protected AuthorizeControllerBase(ILogger logger)
        {
            // Derived controllers pass their own logger; the base class stores it unchanged and
            // exposes it through Logger.
            this.Logger = logger;
        }

        /// <summary>
        /// Controller logger
        /// </summary>
        protected ILogger Logger { get; }
    }
}
