/*
 * Options contract with nullable flags for tracing queries and commands; LookupFacade constrains
 * its options type to it.
 */
namespace SYTANIA.NEO.CL.Morpheus.Core;

public interface IBaseOptions {
    bool? EnableTraceQuery { get; }

    bool? EnableTraceCommand { get; }
}
