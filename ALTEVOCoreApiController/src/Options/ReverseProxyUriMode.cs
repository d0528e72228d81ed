/*
 * Lists four reverse proxy URI modes: Unchanged, Passed, Trimmed and Append.
 */
namespace ALTEVO.Core.ApiController.Options;

public enum ReverseProxyUriMode
{
    Unchanged,
    Passed,
    Trimmed,
    Append
}
