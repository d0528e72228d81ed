/*
 * Base for query handlers, holding only a public logger.
 */
using Microsoft.Extensions.Logging;

namespace SYTANIA.NEO.CL.Morpheus.Core.Bases;

public abstract class BaseQueryHandler(ILogger<BaseQueryHandler> logger) {
    public ILogger Logger { get; } = logger;
}
