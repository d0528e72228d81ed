/*
 * Holds the order model, the tenant catalog seed, and the handler, controller, hub and consumer
 * that the host registers. A placed order flows from the controller's POST through the command
 * processor into the handler, whose validation looks the item up in the tenant's catalog before
 * the order is stored and an OrderPlaced message is sent. The consumer records each delivered
 * message in static state the host reads at the end. Validation can only pass once the seed has
 * filled a tenant's catalog, and reading pages depends on each stored order carrying a SequenceId.
 */
using System.Collections.Concurrent;
using ALTEVO.Core.ApiController;
using ALTEVO.Core.ApiController.SignalR;
using ALTEVO.Core.Domain;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Messaging;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Multitenancy.MongoDb;
using ALTEVO.Core.Multitenancy.Persistence;
using ALTEVO.Core.Persistence;
using ALTEVO.Core.Processing;
using MassTransit;
using Microsoft.Extensions.Logging;
using ValidationResult = ALTEVO.Core.Processing.ValidationResult;
using Microsoft.AspNetCore.Mvc;

namespace ALTEVOCoreExample;

/// <summary>
/// HandleAsync never sets SequenceId, yet Page turns it into the cursor the client sends back as
/// after.
/// </summary>
public class Order : IEntity<string>, ALTEVO.Core.Persistence.Pagination.IPaginable
{
    public string Id { get; set; }
    public object SequenceId { get; set; }
    public string Item { get; set; }
    public string Organization { get; set; }
    public string PlacedBy { get; set; }
}

public class CatalogItem : IEntity<string>
{
    public string Id { get; set; }
}

/// <summary>Seeds each tenant's catalog the first time the tenant is met.</summary>
public class SeedCatalog : ALTEVO.Core.Persistence.MongoDb.Migrations.IDataSeedMigration<ITenantDbContext>
{
    public string Code => "seed-catalog";
    public DateTime Position => new(2024, 1, 1);
    /// <summary>
    /// Each item's Id is its name, so validation finds items by name: "paper" passes, while "piano"
    /// is absent and fails.
    /// </summary>
    public Task ExecuteDataSeedMigrationAsync(IServiceProvider provider, ITenantDbContext dbContext, System.Security.Claims.ClaimsPrincipal user, CancellationToken ct = default)
        => dbContext.GetCollection<CatalogItem>().InsertManyAsync(new[] { "paper", "toner", "stapler" }.Select(i => new CatalogItem { Id = i }), cancellationToken: ct);
}

public record PlaceOrder(string Item) : ICommand<string>;

public record OrderPlaced(string OrderId, string Item);

public class PlaceOrderHandler(ITenantDbContext tenantDb, IRuntimeContext runtime, ISendEndpointProvider send) : ICommandHandler<PlaceOrder, string>
{
    /// <summary>
    /// A null item becomes an empty key so GetById gets a string; a missing item yields an error
    /// tied to the member "Item".
    /// </summary>
    public Task<ValidationResult> ValidateAsync(PlaceOrder command, CancellationToken ct = default)
        => new ALTEVO.Core.Persistence.MongoDb.MongoRepository<CatalogItem, string>(tenantDb).GetById(command.Item ?? "") == null
            ? ValidationResult.ForError($"'{command.Item}' is not in the catalog.", new[] { "Item" }).AsTask() : ValidationResult.SuccessfulResultTask;

    public async Task<ExecutionResult<string>> HandleAsync(PlaceOrder command, CancellationToken ct = default)
    {
        var user = runtime.Security.User;
        // Organization is the value of the first organization-codes claim, or null when the user
        // has none.
        var order = new Order
        {
            Id = Guid.NewGuid().ToString("N"), Item = command.Item, PlacedBy = user.GetUserId(),
            Organization = user.FindFirst(KnownClaimTypes.RequestOrganizationCodes)?.Value,
        };
        // The order is stored before the message is sent, so a failed insert never announces an
        // order.
        await new ALTEVO.Core.Persistence.MongoDb.MongoPagedRepository<Order>(tenantDb).AddAsync(order, ct);
        var endpoint = await send.GetSendEndpoint(new Uri("queue:OrderPlaced"));
        await endpoint.Send(new OrderPlaced(order.Id, order.Item), ct);
        // The new order's id is the value the controller writes as the response body.
        return new ExecutionResult<string>(order.Id);
    }
}

[Route("api/orders")]
public class OrdersController(ILogger<OrdersController> logger) : AuthorizeControllerBase(logger)
{
    [HttpPost]
    public async Task<IActionResult> Place([FromBody] PlaceOrder command, [FromServices] ICommandProcessor processor)
    {
        try
        {
            // The request's abort token cancels processing when the client goes away.
            var result = await processor.ProcessAsync<PlaceOrder, string>(command, HttpContext.RequestAborted);
            Logger.LogInformation("Order {OrderId} stored", result.Value);
            return Ok(result.Value);
        }
        catch (ALTEVO.Core.Processing.Exceptions.ValidationException e)
        {
            // Validation failures become a validation problem response keyed by member, as the
            // "piano" order shows.
            return ValidationProblem(new ValidationProblemDetails(e.ValidationErrors.ToDictionary()));
        }
    }

    [HttpGet("page")]
    public async Task<object> Page([FromQuery] string after, [FromServices] ITenantDbContext tenant)
    {
        // With PageSize 1, each page holds one order; a null after gives the first page, and a
        // cursor gives the order after it.
        var page = await new ALTEVO.Core.Persistence.MongoDb.MongoPagedRepository<Order>(tenant)
            .FindPagedAsync(null, new ALTEVO.Core.Paging.Contracts.Filters.SequentialPagingFilter { LastRecordId = after, PageSize = 1 });
        return new { page.TotalCount, Items = page.Items.Select(o => new { o.Item, Cursor = o.SequenceId.ToString() }) };
    }

    [HttpGet]
    public IEnumerable<string> List([FromServices] IDbScopeSelector<IRepository<Order, string>> repositories, [FromServices] ALTEVO.Core.Multitenancy.MongoDb.ITenantDbContext tenant)
        => repositories.GetRepository(DataAccessLevel.Tenant).GetAll().ToList().Select(o => $"{o.Item} ({o.Organization}, {o.PlacedBy}, {tenant.DatabaseName})");
}

public class OrdersHub : AuthorizedHubBase
{
    public string WhoAmI()
    {
        var user = Context.GetRuntimeContext().Security.User;
        return $"{user.GetUserId()} of tenant {user.GetTenantId()}";
    }
}

public class OrderPlacedConsumer(IIdentityUserAccessor identity) : AuthorizeConsumerBase<OrderPlaced>(identity)
{
    /// <summary>
    /// Static, because a new consumer instance can serve each message, while the host reads these
    /// after delivery.
    /// </summary>
    public static readonly ConcurrentQueue<string> Seen = new();
    public static readonly TaskCompletionSource AllSeen = new();

    public override Task Consume(ConsumeContext<OrderPlaced> context)
    {
        Seen.Enqueue($"{context.Message.Item} placed by {User?.GetUserId()} (authenticated: {IsAuthenticated})");
        // Two, because of the host's three orders only "paper" and "toner" pass validation;
        // TrySetResult tolerates repeated completion.
        if (Seen.Count == 2) AllSeen.TrySetResult();
        return Task.CompletedTask;
    }
}
