namespace ALTEVO.Core.Processing
{
    /// <summary>
    /// A command handled by an <see cref="ICommandHandler{TCommand}"/>; it returns no value.
    /// </summary>
    public interface ICommand
    {
    }

    /// <summary>
    /// A command handled by an <see cref="ICommandHandler{TCommand, TResult}"/>; it returns a TResult.
    /// </summary>
    public interface ICommand<TResult>
    {
    }

    /// <summary>
    /// A query handled by an <see cref="IQueryHandler{TQuery, TResult}"/>.
    /// </summary>
    public interface IQuery<TResult>
    {
    }
}
