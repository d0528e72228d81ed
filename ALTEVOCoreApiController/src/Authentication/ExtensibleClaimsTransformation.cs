/*
 * Transforms an authenticated principal by starting every registered handler at once on the same
 * principal and returning the result of whichever handler finishes first.
 */
using System.Security.Claims;
using ALTEVO.Core.Identity;
using Microsoft.AspNetCore.Authentication;

namespace ALTEVO.Core.ApiController.Authentication;

public class ExtensibleClaimsTransformation : IClaimsTransformation
{
    private readonly IEnumerable<IClaimsTransformationHandler> _claimsTransformers;

    public ExtensibleClaimsTransformation(IEnumerable<IClaimsTransformationHandler> claimsTransformers)
    {
        _claimsTransformers = claimsTransformers ?? throw new ArgumentNullException(nameof(claimsTransformers));
    }

    public async Task<ClaimsPrincipal> TransformAsync(ClaimsPrincipal principal)
        => await DoParallelTransform(principal);

    private async Task<ClaimsPrincipal> DoParallelTransform(ClaimsPrincipal principal)
    {
        using var cts = new CancellationTokenSource();

        var taskList = new List<Task<ClaimsPrincipal>>(_claimsTransformers.Count());
        // All handlers start here before any is awaited, and each gets the same principal and
        // token.
        taskList.AddRange(_claimsTransformers.Select(v => v.TransformAsync(principal, cts.Token)));

        var task = await Task.WhenAny(taskList);
        // Signals the shared token so that handlers still running can stop; their results are
        // discarded.
        await cts.CancelAsync();

        return task.Result!;
    }
}
