/*
 * Base for command handlers, keeping the injected logger and runtime context for subclasses.
 */
using Microsoft.Extensions.Logging;
using ALTEVO.Core.Identity;

namespace SYTANIA.NEO.CL.Morpheus.Core.Bases;

public abstract class BaseCommandHandler {
    public BaseCommandHandler(ILogger<BaseCommandHandler> logger, IRuntimeContext runtimeContext) {
        Logger = logger;
        RuntimeContext = runtimeContext;
    }

    public ILogger Logger { get; }

    protected IRuntimeContext RuntimeContext { get; }
}
