/*
 * Tests the command and query processors on a hand-built container with the handler providers, the
 * processors and one handler each for Rename and FindName. RenameHandler validates and upper-cases
 * a name, and FindNameHandler knows only id 1. Forget has no registered handler, so it drives the
 * missing-handler path.
 */
using ALTEVO.Core.Processing;
using ALTEVO.Core.Processing.Exceptions;
using Microsoft.Extensions.DependencyInjection;
using Xunit;

public record Rename(string Name) : ICommand<string>;
public record Forget(string Name) : ICommand;
public record FindName(int Id) : IQuery<string>;

public class RenameHandler : ICommandHandler<Rename, string>
{
    /// <summary>
    /// An empty or null name fails with code empty, a message and member Name. Any other name
    /// passes.
    /// </summary>
    public Task<ValidationResult> ValidateAsync(Rename command, CancellationToken ct = default)
        => string.IsNullOrEmpty(command.Name) ? ValidationResult.ForError("empty", "Name is required.", new[] { "Name" }).AsTask() : ValidationResult.SuccessfulResultTask;
    /// <summary>
    /// The name null makes the handler return a null result, which the processor must turn into an
    /// exception.
    /// </summary>
    public Task<ExecutionResult<string>> HandleAsync(Rename command, CancellationToken ct = default)
        => command.Name == "null" ? Task.FromResult<ExecutionResult<string>>(null) : new ExecutionResult<string>(command.Name.ToUpperInvariant()).AsTask();
}

public class FindNameHandler : IQueryHandler<FindName, string>
{
    public Task<ValidationResult> ValidateAsync(FindName query, CancellationToken ct = default) => ValidationResult.SuccessfulResultTask;
    /// <summary>
    /// Id 1 returns data, and every other id returns the shared NoData result.
    /// </summary>
    public Task<QueryResult<string>> HandleAsync(FindName query, CancellationToken ct = default)
        => (query.Id == 1 ? new QueryResult<string>("one") : QueryResult<string>.NoData).AsTask();
}

public class ProcessingTests
{
    /// <summary>
    /// Each call builds a fresh provider, so no state carries over between tests.
    /// </summary>
    private static ServiceProvider Host() => new ServiceCollection()
        .AddLogging()
        .AddScoped<ICommandHandlerProvider, CommandHandlerProvider>()
        .AddScoped<ICommandProcessor, CommandProcessor>()
        .AddScoped<IQueryHandlerProvider, QueryHandlerProvider>()
        .AddScoped<IQueryProcessor, QueryProcessor>()
        .AddScoped<ICommandHandler<Rename, string>, RenameHandler>()
        .AddScoped<IQueryHandler<FindName, string>, FindNameHandler>()
        .BuildServiceProvider();

    [Fact]
    public async Task A_command_is_validated_and_handled()
    {
        var processor = Host().GetRequiredService<ICommandProcessor>();
        var result = await processor.ProcessAsync<Rename, string>(new Rename("abc"));
        Assert.Equal("ABC", result.Value);
        Assert.Equal(ExecutionStatus.Successful, result.Status);

        // A validation failure is thrown as ValidationException rather than returned. The member
        // Name appears under the key name in the error dictionary.
        var failed = await Assert.ThrowsAsync<ValidationException>(() => processor.ProcessAsync<Rename, string>(new Rename("")));
        Assert.Equal(new[] { "Name is required." }, failed.ValidationErrors.ToDictionary()["name"]);
    }

    [Fact]
    public async Task A_query_reaches_the_handler_of_its_runtime_type()
    {
        var processor = Host().GetRequiredService<IQueryProcessor>();
        // No type arguments are given, so the processor must find the handler from the runtime
        // type FindName. Id 2 comes back with status NoData.
        Assert.Equal("one", (await processor.ProcessAsync(new FindName(1))).Value);
        Assert.Equal(QueryStatus.NoData, (await processor.ProcessAsync(new FindName(2))).Status);
    }

    [Fact]
    public async Task Missing_handlers_and_null_results_give_typed_errors()
    {
        var processor = Host().GetRequiredService<ICommandProcessor>();
        // Forget has no handler, and the exception message says it is not registered.
        var missing = await Assert.ThrowsAsync<CommandProcessorException>(() => processor.ProcessAsync(new Forget("x")));
        Assert.Contains("not registered", missing.Message);
        var nullResult = await Assert.ThrowsAsync<CommandProcessorException>(() => processor.ProcessAsync<Rename, string>(new Rename("null")));
        Assert.Equal("ExecutionResult cannot be null.", nullResult.Message);
    }
}
