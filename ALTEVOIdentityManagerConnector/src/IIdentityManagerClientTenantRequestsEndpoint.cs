using ALTEVO.IdentityManager.Contracts;

namespace ALTEVO.IdentityManager.Connector;

/// <summary>
/// Describes IdentityManager endpoints that can be consumed by other services.
/// </summary>
public interface IIdentityManagerClientTenantRequestsEndpoint
{
    /// <summary>
    /// Gets tenant request by id.
    /// </summary>
    /// <param name="id">unique tenant request id</param>
    /// <param name="acceptNotFound">if it's true 404 is returned as null</param>
    /// <param name="ct">async cancellation token</param>
    /// <returns>TenantRequestModel if it is found</returns>
    Task<TenantRequestModel> GetByIdAsync(string id, bool acceptNotFound, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Update tenant request plan execute item status
    /// </summary>
    /// <param name="id">unique tenant request id</param>
    /// <param name="planItemCode">plan item code</param>
    /// <param name="success">update status. True or false</param>
    /// <param name="ct">async cancellation token</param>
    /// <returns>true if it is succesfull other wise false</returns>
    Task<bool> UpdateItemExecuteStatusAsync(string id, string planItemCode, bool success, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Update tenant request plan execute item status
    /// </summary>
    /// <param name="id"> unique tenant request id</param>
    /// <param name="planItemCode">plan item code</param>
    /// <param name="ex">exception</param>
    /// <param name="ct">async cancellation token</param>
    /// <returns>true if it is succesfull other wise false</returns>
    Task<bool> UpdateItemExecuteStatusAsync(string id, string planItemCode, Exception ex, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Add tenant requet plan execute item log
    /// </summary>
    /// <param name="id">unique tenant request id</param>
    /// <param name="planItemCode">plan item code</param>
    /// <param name="message">log message</param>
    /// <param name="ct">async cancellation token</param>
    /// <returns>true if it is succesfull other wise false</returns>
    Task<bool> AddItemExecuteLogAsync(string id, string planItemCode, string message, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Add tenant requet plan execute item log
    /// </summary>
    /// <param name="id">unique tenant request id</param>
    /// <param name="planItemCode">plan item code</param>
    /// <param name="exception">exception</param>
    /// <param name="ct">async cancellation token</param>
    /// <returns>true if it is succesfull other wise false</returns>
    Task<bool> AddItemExecuteLogAsync(string id, string planItemCode, Exception exception, CancellationToken ct = new CancellationToken());
}
