using System;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.Core.Persistence;

/// <summary>
/// Disposing releases the underlying work; Complete returns an int count from the commit.
/// </summary>
public interface IUnitOfWork : IDisposable
{
    /// <summary>
    /// Commit the changes done on the db
    /// </summary>
    int Complete();
    
    /// <summary>
    /// Commit the changes done on the db asynchronously
    /// </summary>
    Task<int> CompleteAsync(CancellationToken ct = default(CancellationToken));
}
