/*
 * Base for services, keeping the injected logger for subclasses.
 */
using Microsoft.Extensions.Logging;

namespace SYTANIA.NEO.CL.Morpheus.Core.Bases;

public abstract class BaseService(ILogger logger) {
    protected ILogger Logger { get; } = logger;
}
