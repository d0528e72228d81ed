/*
 * Sends queries and commands through the injected processors and turns their outcomes into values
 * for derived facades. The protected RunQueryAsync and RunCommandAsync overloads add fixed error
 * handling and pass the caller's no-data or skipped handler to private static helpers. Each helper
 * logs the call, times the processor, and branches on the returned status. A successful or done
 * result is converted with AutoMapper, optionally with per-call mapping options, while other
 * statuses go to the callbacks. Timing logs depend on the EnableTraceQuery and EnableTraceCommand
 * flags, which are read from the shared options on every call.
 */
using System;
using System.Threading;
using System.Threading.Tasks;
using AutoMapper;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Processing;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using SYTANIA.NEO.CL.Morpheus.Core.Resources;
using System.Diagnostics.CodeAnalysis;
using System.Diagnostics;

namespace SYTANIA.NEO.CL.Morpheus.Core.Facades
{
    /// <summary>
    /// Holds the dependencies that derived facades share; all are exposed as get-only properties
    /// and set once in the constructor.
    /// </summary>
    public class BaseFacade
    {
        /// <summary>
        /// Stores each dependency as given with no null checks, so a null one only shows up when a
        /// method first uses it.
        /// </summary>
        public BaseFacade(ILogger<BaseFacade> logger, IOptions<IBaseOptions> options, IRuntimeContext runtimeContext, IQueryProcessor queryProcessor, ICommandProcessor commandProcessor, IMapper mapper)
        {
            this.Logger = logger;
            this.Options = options;
            this.RuntimeContext = runtimeContext;
            this.QueryProcessor = queryProcessor;
            this.CommandProcessor = commandProcessor;
            this.Mapper = mapper;
        }

        public ILogger Logger { get; }
        public IOptions<IBaseOptions> Options { get; }
        public IRuntimeContext RuntimeContext { get; }
        public IQueryProcessor QueryProcessor { get; }
        public ICommandProcessor CommandProcessor { get; }
        public IMapper Mapper { get; }

        #region Private methods

        /// <summary>
        /// Array.Empty returns a shared zero-length array, so Items is never null here and
        /// TotalCount is zero; a caller can return this from a getNoDataValue callback when TResult
        /// is CollectionResult&lt;T&gt;.
        /// </summary>
        protected CollectionResult<T> CreateEmptyCollectionResult<T>()
        {
            return new CollectionResult<T>
            {
                Items = Array.Empty<T>(),
                TotalCount = 0
            };
        }

        /// <summary>
        /// Runs a command and maps a Done result to TResult; a Skipped result becomes a value
        /// through getSkippedValue, while OnError and any other status throw instead of returning.
        /// </summary>
        protected async Task<TResult> RunCommandAsync<TCommand, TCommandResult, TResult>(
            TCommand command, 
            Func<ExecutionResult, TResult> getSkippedValue, 
            CancellationToken ct) where TCommand : ICommand<TCommandResult>
        {
            return await GetCommandResultAsync<TCommand, TCommandResult, TResult>(
                this.CommandProcessor,
                command,
                this.Mapper,
                this.Logger,
                this.Options,
                getSkippedFunc: (commandResult) =>
                {
                    return getSkippedValue(commandResult);
                },
                getOnErrorFunc: (commandResult) =>
                {
                    // The processor's exception becomes the InnerException, so the original
                    // failure stays available to whoever catches this.
                    throw new InvalidOperationException($"Invalid domain command execution", commandResult.Exception);
                },
                getDefaultReturnFunc: (commandResult) =>
                {
                    // Reached for any status other than Done, Skipped or OnError, and puts the
                    // unexpected status in the message.
                    throw new NotSupportedException($"Unsupported query result status: {commandResult.Status}");
                },
                ct
                );
        }

        /// <summary>
        /// Same as the overload above, except that mappingOptions reaches AutoMapper in the Done
        /// case only; skipped and error results never use it.
        /// </summary>
        protected async Task<TResult> RunCommandAsync<TCommand, TCommandResult, TResult>(
            TCommand command, 
            Func<ExecutionResult, TResult> getSkippedValue, 
            Action<IMappingOperationOptions<object, TResult>> mappingOptions, 
            CancellationToken ct) where TCommand : ICommand<TCommandResult>
        {
            return await GetCommandResultAsync<TCommand, TCommandResult, TResult>(
                this.CommandProcessor,
                command,
                this.Mapper,
                mappingOptions,
                this.Logger,
                this.Options,
                getSkippedFunc: (commandResult) =>
                {
                    return getSkippedValue(commandResult);
                },
                getOnErrorFunc: (commandResult) =>
                {
                    throw new InvalidOperationException($"Invalid domain command execution", commandResult.Exception);
                },
                getDefaultReturnFunc: (commandResult) =>
                {
                    throw new NotSupportedException($"Unsupported query result status: {commandResult.Status}");
                },
                ct
                );
        }

        /// <summary>
        /// Validates its two required arguments, then delegates: a successful result is mapped,
        /// NoData goes to getNoDataValue, and OnError or unknown statuses throw.
        /// </summary>
        protected async Task<TResult> RunQueryAsync<TQuery, TQueryResult, TResult>(
            TQuery query, 
            Func<QueryResult<TQueryResult>, TResult> getNoDataValue, 
            CancellationToken ct) where TQuery : IQuery<TQueryResult>
        {
            // These checks run before anything is logged or sent to the processor, so a null
            // argument throws ArgumentNullException without a query being processed.
            if (query == null)
            {
                throw new ArgumentNullException(nameof(query));
            }

            if (getNoDataValue == null)
            {
                throw new ArgumentNullException(nameof(getNoDataValue));
            }

            return await GetQueryResultAsync<TQueryResult, TResult>(
                this.QueryProcessor,
                query,
                this.Mapper,
                this.Logger,
                this.Options,
                getNoDataFunc: (queryResult) =>
                {
                    return getNoDataValue(queryResult);
                },
                getOnErrorFunc: (queryResult) =>
                {
                    throw new InvalidOperationException($"Invalid domain query execution", queryResult.Exception);
                },
                getDefaultReturnFunc: (queryResult) =>
                {
                    throw new NotSupportedException($"Unsupported query result status: {queryResult.Status}");
                },
                ct
                );
        }

        /// <summary>
        /// Same checks as above; mappingOptions itself is not checked and is only used when the
        /// status is Successful.
        /// </summary>
        protected async Task<TResult> RunQueryAsync<TQuery, TQueryResult, TResult>(
            TQuery query, 
            Func<QueryResult<TQueryResult>, TResult> getNoDataValue, 
            Action<IMappingOperationOptions<object, TResult>> mappingOptions, 
            CancellationToken ct) where TQuery : IQuery<TQueryResult>
        {
            if (query == null)
            {
                throw new ArgumentNullException(nameof(query));
            }

            if (getNoDataValue == null)
            {
                throw new ArgumentNullException(nameof(getNoDataValue));
            }

            return await GetQueryResultAsync<TQueryResult, TResult>(
                this.QueryProcessor,
                query,
                this.Mapper,
                mappingOptions,
                this.Logger,
                this.Options,
                getNoDataFunc: (queryResult) =>
                {
                    return getNoDataValue(queryResult);
                },
                getOnErrorFunc: (queryResult) =>
                {
                    throw new InvalidOperationException($"Invalid domain query execution", queryResult.Exception);
                },
                getDefaultReturnFunc: (queryResult) =>
                {
                    throw new NotSupportedException($"Unsupported query result status: {queryResult.Status}");
                },
                ct
                );
        }

        /// <summary>
        /// Shared core of the query overloads: it logs the start, awaits the processor, then picks
        /// the return value from the status. The callbacks may return a value or throw; a throw
        /// propagates out and skips the final trace log.
        /// </summary>
        private static async Task<TResult> GetQueryResultAsync<TQueryResult, TResult>(
            IQueryProcessor queryProcessor,
            IQuery<TQueryResult> query,
            IMapper mapper,
            ILogger logger,
            IOptions<IBaseOptions> options,
            Func<QueryResult<TQueryResult>, TResult> getNoDataFunc,
            Func<QueryResult<TQueryResult>, TResult> getOnErrorFunc,
            Func<QueryResult<TQueryResult>, TResult> getDefaultReturnFunc,
            CancellationToken ct)
        {
            // The runtime type name is logged, so a derived query class appears under its own name
            // rather than the interface.
            logger.LogInformation(string.Format(Messages.QueryExecuted, query.GetType().Name));
            Stopwatch stopwatch = Stopwatch.StartNew();
            var queryResult = await queryProcessor.ProcessAsync<TQueryResult>(query, ct);
            stopwatch.Stop();
            // t1 keeps the processing time alone, before the stopwatch resumes for the mapping
            // phase.
            var t1 = stopwatch.Elapsed;

            // Comparing with true means only an explicit true turns on the timing logs.
            if (options.Value.EnableTraceQuery == true)
                logger.LogInformation(string.Format(Messages.QueryCompletedTime, query.GetType().Name, stopwatch.Elapsed.ToString()));

            // Start resumes without resetting, so Elapsed later covers processing plus mapping.
            // For example, 120 ms of processing and 15 ms of mapping give a total of 135 ms and a
            // difference from t1 of 15 ms.
            stopwatch.Start();
            // Only the Successful case goes through the mapper; NoData and OnError results are
            // handed whole to the callbacks, so they can read fields such as Status and Exception.
            TResult returnValue = queryResult.Status switch
            {
                QueryStatus.Successful => mapper.Map<TResult>(queryResult.Value),
                QueryStatus.NoData => getNoDataFunc(queryResult),
                QueryStatus.OnError => getOnErrorFunc(queryResult),
                _ => getDefaultReturnFunc(queryResult),
            };

            // Elapsed is read while the stopwatch still runs, so the logged total includes the
            // time up to this line.
            if (options.Value.EnableTraceQuery == true)
                logger.LogInformation(string.Format(Messages.QueryReturnedValueTime, query.GetType().Name, stopwatch.Elapsed.ToString(), (stopwatch.Elapsed - t1).ToString()));

            return returnValue;
        }

        /// <summary>
        /// Matches the overload above but passes mappingOptions to AutoMapper on success, which
        /// lets the caller set per-call options such as Items or before and after map actions.
        /// </summary>
        private static async Task<TResult> GetQueryResultAsync<TQueryResult, TResult>(
            IQueryProcessor queryProcessor,
            IQuery<TQueryResult> query,
            IMapper mapper,
            Action<IMappingOperationOptions<object, TResult>> mappingOptions,
            ILogger logger,
            IOptions<IBaseOptions> options,
            Func<QueryResult<TQueryResult>, TResult> getNoDataFunc,
            Func<QueryResult<TQueryResult>, TResult> getOnErrorFunc,
            Func<QueryResult<TQueryResult>, TResult> getDefaultReturnFunc,
            CancellationToken ct)
        {
            logger.LogInformation(string.Format(Messages.QueryExecuted, query.GetType().Name));
            Stopwatch stopwatch = Stopwatch.StartNew();
            var queryResult = await queryProcessor.ProcessAsync<TQueryResult>(query, ct);

            stopwatch.Stop();
            var t1 = stopwatch.Elapsed;

            if (options.Value.EnableTraceQuery == true)
                logger.LogInformation(string.Format(Messages.QueryCompletedTime, query.GetType().Name, stopwatch.Elapsed.ToString()));

            stopwatch.Start();
            TResult returnValue = queryResult.Status switch
            {
                QueryStatus.Successful => mapper.Map<TResult>(queryResult.Value, mappingOptions),
                QueryStatus.NoData => getNoDataFunc(queryResult),
                QueryStatus.OnError => getOnErrorFunc(queryResult),
                _ => getDefaultReturnFunc(queryResult),
            };

            // Stopping here fixes Elapsed, so both values in the log below come from the same
            // stopped reading.
            stopwatch.Stop();
            if(options.Value.EnableTraceQuery == true)
                logger.LogInformation(string.Format(Messages.QueryReturnedValueTime, query.GetType().Name, stopwatch.Elapsed.ToString(), (stopwatch.Elapsed - t1).ToString()));

            return returnValue;
        }

        /// <summary>
        /// Command counterpart of the query helper, with the same logging, timing and status
        /// dispatch, but keyed on ExecutionStatus and gated by EnableTraceCommand. Callbacks
        /// receive the result typed as ExecutionResult.
        /// </summary>
        private static async Task<TResult> GetCommandResultAsync<TCommand, TCommandResult, TResult>(
            ICommandProcessor commandProcessor,
            TCommand command,
            IMapper mapper,
            ILogger logger,
            IOptions<IBaseOptions> options,
            Func<ExecutionResult, TResult> getSkippedFunc,
            Func<ExecutionResult, TResult> getOnErrorFunc,
            Func<ExecutionResult, TResult> getDefaultReturnFunc,
            CancellationToken ct) where TCommand : ICommand<TCommandResult>
        {
            logger.LogInformation(string.Format(Messages.CommandExecuted, command.GetType().Name));
            Stopwatch stopwatch = Stopwatch.StartNew();
            // The processor gets both the concrete command type and its result type; the generic
            // constraint ensures the command implements ICommand<TCommandResult> for that same
            // result type.
            var commandResult = await commandProcessor.ProcessAsync<TCommand, TCommandResult>(command, ct);
            stopwatch.Stop();
            var t1 = stopwatch.Elapsed;

            if (options.Value.EnableTraceCommand == true)
                logger.LogInformation(string.Format(Messages.CommandCompletedTime, command.GetType().Name, stopwatch.Elapsed.ToString()));

            stopwatch.Start();
            // Done maps Value, and Skipped uses the caller's fallback. OnError and anything else
            // reach the throwing lambdas supplied by RunCommandAsync.
            TResult returnValue = commandResult.Status switch
            {
                ExecutionStatus.Done => mapper.Map<TResult>(commandResult.Value),
                ExecutionStatus.Skipped => getSkippedFunc(commandResult),
                ExecutionStatus.OnError => getOnErrorFunc(commandResult),
                _ => getDefaultReturnFunc(commandResult),
            };

            stopwatch.Stop();

            if (options.Value.EnableTraceCommand == true)
                logger.LogInformation(string.Format(Messages.CommandReturnedValueTime, command.GetType().Name, stopwatch.Elapsed.ToString(), (stopwatch.Elapsed - t1).ToString()));

            return returnValue;
        }

        /// <summary>
        /// Adds mappingOptions to the Done mapping only; timing and dispatch are as in the overload
        /// above.
        /// </summary>
        private static async Task<TResult> GetCommandResultAsync<TCommand, TCommandResult, TResult>(
            ICommandProcessor commandProcessor,
            TCommand command,
            IMapper mapper,
            Action<IMappingOperationOptions<object, TResult>> mappingOptions,
            ILogger logger,
            IOptions<IBaseOptions> options,
            Func<ExecutionResult, TResult> getSkippedFunc,
            Func<ExecutionResult, TResult> getOnErrorFunc,
            Func<ExecutionResult, TResult> getDefaultReturnFunc,
            CancellationToken ct) where TCommand : ICommand<TCommandResult>
        {
            logger.LogInformation(string.Format(Messages.CommandExecuted, command.GetType().Name));
            Stopwatch stopwatch = Stopwatch.StartNew();
            var commandResult = await commandProcessor.ProcessAsync<TCommand, TCommandResult>(command, ct);
            stopwatch.Stop();
            var t1 = stopwatch.Elapsed;

            if (options.Value.EnableTraceCommand == true)
                logger.LogInformation(string.Format(Messages.CommandCompletedTime, command.GetType().Name, stopwatch.Elapsed.ToString()));

            stopwatch.Start();
            TResult returnValue = commandResult.Status switch
            {
                ExecutionStatus.Done => mapper.Map<TResult>(commandResult.Value, mappingOptions),
                ExecutionStatus.Skipped => getSkippedFunc(commandResult),
                ExecutionStatus.OnError => getOnErrorFunc(commandResult),
                _ => getDefaultReturnFunc(commandResult),
            };

            stopwatch.Stop();

            // The difference from t1 is the mapping or callback time. With 40 ms of processing and
            // 5 ms of mapping, the log shows a 45 ms total and a 5 ms difference.
            if (options.Value.EnableTraceCommand == true)
                logger.LogInformation(string.Format(Messages.CommandReturnedValueTime, command.GetType().Name, stopwatch.Elapsed.ToString(), (stopwatch.Elapsed - t1).ToString()));

            return returnValue;
        }

        #endregion
    }
}
