/*
 * Integration tests that send Ping over an in-memory MassTransit bus and check which identity the
 * consumer sees. WhoAmIConsumer writes the user id, authentication state, current culture and
 * message security code into a static completion source. RoundTrip resets that source, starts a
 * fresh provider from Host, runs the given send or publish, and waits for the result. The tests
 * show that identity reaches the consumer either from a scoped request security context or from
 * SetIdentity on the headers, that bare claim headers without a security code give no identity,
 * and that repeated claim types keep every value.
 */
using System.Globalization;
using System.Security.Claims;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Identity.Contexts;
using ALTEVO.Core.Identity.Extensions;
using ALTEVO.Core.Messaging;
using ALTEVO.Core.Messaging.Extensions;
using ALTEVO.Core.Messaging.Filters;
using MassTransit;
using Microsoft.Extensions.DependencyInjection;
using Xunit;

namespace ALTEVO.Core.Messaging.Tests;

public record Ping(string Text);

public class WhoAmIConsumer : AuthorizeConsumerBase<Ping>
{
    /// <summary>
    /// Static so the test can read what a consumer instance saw; RoundTrip replaces it before each
    /// run so an earlier result is not reused.
    /// </summary>
    public static TaskCompletionSource<(string User, bool Authenticated, string Culture, string Code)> Seen = new();
    public static ClaimsPrincipal SeenUser;

    private readonly IIdentityUserAccessor _accessor;
    public WhoAmIConsumer(IIdentityUserAccessor accessor) : base(accessor) => _accessor = accessor;

    public override Task Consume(ConsumeContext<Ping> context)
    {
        // Errors go into the completion source so the waiting test fails with the cause instead of
        // timing out.
        try { SeenUser = User; Seen.TrySetResult((User?.FindFirst(KnownClaimTypes.UserId)?.Value, IsAuthenticated, CultureInfo.CurrentCulture.Name, _accessor.MessageSecurityCode)); }
        catch (Exception e) { Seen.TrySetException(e); }
        return Task.CompletedTask;
    }
}

public class MessagingTests
{
    private static ServiceProvider Host() => new ServiceCollection()
        .AddLogging()
        .AddRuntimeContexts()
        .AddMessaging(x =>
        {
            x.AddConsumer<WhoAmIConsumer>();
            x.UsingInMemory((context, cfg) =>
            {
                cfg.ConfigureJsonSerializer();
                // Sends pass through RuntimeContextSendFilter, and the receive side uses the
                // service scope and UseIdentity; the scoped-context test depends on both ends to
                // carry the caller's identity to the consumer.
                cfg.ConfigureSend(s => s.UseFilter(new RuntimeContextSendFilter()));
                cfg.UseServiceScope(context);
                cfg.UseIdentity();
                cfg.ConfigureEndpoints(context);
            });
        })
        .BuildServiceProvider();

    /// <summary>
    /// The "Bearer" authentication type makes the identity authenticated, and the Locale claim is
    /// what the first test expects as the consumer's culture.
    /// </summary>
    private static ClaimsPrincipal Alice => new(new ClaimsIdentity(new[]
    {
        new Claim(KnownClaimTypes.UserId, "alice"), new Claim(KnownClaimTypes.Locale, "cs-CZ"), new Claim("department", "sales")
    }, "Bearer"));

    private static async Task<(string User, bool Authenticated, string Culture, string Code)> RoundTrip(Func<IServiceProvider, Task> publish)
    {
        WhoAmIConsumer.Seen = new();
        await using var host = Host();
        var bus = host.GetRequiredService<IBusControl>();
        await bus.StartAsync();
        try
        {
            await publish(host);
            // Gives up with a TimeoutException after ten seconds if the consumer never records
            // anything.
            return await WhoAmIConsumer.Seen.Task.WaitAsync(TimeSpan.FromSeconds(10));
        }
        finally { await bus.StopAsync(); }
    }

    [Fact]
    public async Task The_callers_identity_travels_with_a_message_sent_in_its_scope()
    {
        var seen = await RoundTrip(async host =>
        {
            using var scope = host.CreateScope();
            // Puts Alice in this scope's security context; the send endpoint below is resolved
            // from the same scope so the send can pick her up.
            scope.ServiceProvider.GetRequiredService<ScopedContextHolder<IRequestSecurityContext>>().Context = new RequestSecurityContext(Alice);
            // The queue is the endpoint ConfigureEndpoints created for WhoAmIConsumer.
            var endpoint = await scope.ServiceProvider.GetRequiredService<ISendEndpointProvider>().GetSendEndpoint(new Uri("queue:WhoAmI"));
            await endpoint.Send(new Ping("hi"));
        });
        Assert.Equal(("alice", true, "cs-CZ"), (seen.User, seen.Authenticated, seen.Culture));
        // The test fixes no value for the security code, only that the consumer saw one.
        Assert.False(string.IsNullOrEmpty(seen.Code));
    }

    [Fact]
    public async Task SetIdentity_stamps_a_message_sent_outside_a_scope()
    {
        // The root bus has no request scope, so the identity is written into the headers directly
        // with SetIdentity.
        var seen = await RoundTrip(host => host.GetRequiredService<IBus>().Publish(new Ping("hi"), c => c.Headers.SetIdentity(Alice)));
        Assert.Equal("alice", seen.User);
    }

    [Fact]
    public async Task Claims_without_a_security_code_give_no_identity()
    {
        // A claim header set by hand, with no security code beside it, must yield neither a user
        // nor authentication.
        var seen = await RoundTrip(host => host.GetRequiredService<IBus>().Publish(new Ping("hi"), c => c.Headers.Set("X-UserClaim-" + KnownClaimTypes.UserId, "mallory")));
        Assert.Null(seen.User);
        Assert.False(seen.Authenticated);
    }

    [Fact]
    public async Task Every_value_of_a_claim_type_travels_with_a_message()
    {
        var bob = new ClaimsPrincipal(new ClaimsIdentity(new[]
        {
            new Claim(KnownClaimTypes.UserId, "bob"), new Claim("role", "reader"), new Claim("role", "writer"),
            new Claim("department", "sales"), new Claim("department", "support")
        }, "Bearer"));
        await RoundTrip(host => host.GetRequiredService<IBus>().Publish(new Ping("hi"), c => c.Headers.SetIdentity(bob)));
        // Values are sorted before comparing so the test does not depend on their order in the
        // rebuilt principal.
        Assert.Equal(new[] { "reader", "writer" }, WhoAmIConsumer.SeenUser.FindAll("role").Select(c => c.Value).OrderBy(v => v));
        Assert.Equal(new[] { "sales", "support" }, WhoAmIConsumer.SeenUser.FindAll("department").Select(c => c.Value).OrderBy(v => v));
    }
}
