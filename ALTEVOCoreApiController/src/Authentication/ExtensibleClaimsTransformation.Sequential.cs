/*
 * Runs every registered claims transformation handler in turn on one principal, passing each
 * handler the principal returned by the previous one, and returns the last result. Handlers run in
 * the order the injected sequence yields them, and that sequence is copied to a list once, at
 * construction.
 */
using System.Security.Claims;
using ALTEVO.Core.Identity;
using Microsoft.AspNetCore.Authentication;
using Microsoft.Extensions.Logging;

namespace ALTEVO.Core.ApiController.Authentication;

public class ExtensibleClaimsTransformation : IClaimsTransformation
{
    public ExtensibleClaimsTransformation(ILogger<ExtensibleClaimsTransformation> logger, IEnumerable<IClaimsTransformationHandler> handlers)
    {
        Log = logger;
        Handlers = handlers.ToList();
    }

    protected ILogger Log { get; }
    protected List<IClaimsTransformationHandler> Handlers { get; }

    public async Task<ClaimsPrincipal> TransformAsync(ClaimsPrincipal principal)
    {
        ClaimsPrincipal preparedPrincipal = principal;

        foreach (var handler in Handlers)
        {
            var prepared = await handler.HandleTransformation(preparedPrincipal);

            // This is a reference comparison, so a handler that changes claims on the same
            // instance and returns it logs nothing here.
            if (prepared != preparedPrincipal)
            {
                Log.LogDebug($"Claims transformation handler '{handler.GetType().FullName}' return a new {nameof(ClaimsPrincipal)} instance.");
            }

            preparedPrincipal = prepared;
        }

        return preparedPrincipal;
    }
}
