using System.Security.Claims;
using System.Threading.Tasks;
using MassTransit;
using ALTEVO.Core.Identity;

namespace ALTEVO.Core.Messaging
{
    /// <summary>
    /// Base class to be used when the resource(service,queue etc) requires that the user has to be authorized
    /// </summary>
    /// <typeparam name="TMessage"></typeparam>
    public abstract class AuthorizeConsumerBase<TMessage> : IConsumer<TMessage>
        where TMessage : class
    {
        public abstract Task Consume(ConsumeContext<TMessage> context);

        /// <param name="runtimeContext">Use this constructor for the consumers where DI scopes are already configured with MassTransit.ExtensionsDependencyInjection</param>
        protected AuthorizeConsumerBase(IRuntimeContext runtimeContext)
        {
            this.RuntimeContext = runtimeContext;
        }

        /// <param name="identityUserAccessor">Use this constructor for the background services if you are you using CreateScopedServicesPipe() method to consume the messages</param>
        protected AuthorizeConsumerBase(IIdentityUserAccessor identityUserAccessor)
        {
            this.IdentityUserAccessor = identityUserAccessor;
        }

        protected IRuntimeContext RuntimeContext { get; }
        internal IIdentityUserAccessor IdentityUserAccessor { get; }

        protected ClaimsPrincipal User => this.RuntimeContext?.Security?.User ?? this.IdentityUserAccessor?.User;

        protected bool IsAuthenticated => this.User?.Identity?.IsAuthenticated ?? false;
    }

    /// <summary>
    /// Base class to be used when the resource(service,queue etc) requires that the user has to be authorized
    /// Use this for the consumers where MassTransit  DI scopes are not configured by default
    /// For example when the consumer is the BackgroundService class
    /// </summary>
    public abstract class AuthorizeConsumerBase : IConsumer
    {
        public abstract Task Consume(ConsumeContext context);

        /// <param name="runtimeContext">Use this constructor for the consumers where DI scopes are already configured with MassTransit.ExtensionsDependencyInjection</param>
        protected AuthorizeConsumerBase(IRuntimeContext runtimeContext)
        {
            this.RuntimeContext = runtimeContext;
        }

        /// <param name="identityUserAccessor">Use this constructor for the background services if you are you using CreateScopedServicesPipe() method to consume the messages</param>
        protected AuthorizeConsumerBase(IIdentityUserAccessor identityUserAccessor)
        {
            this.IdentityUserAccessor = identityUserAccessor;
        }

        protected IRuntimeContext RuntimeContext { get; }
        internal IIdentityUserAccessor IdentityUserAccessor { get; }

        protected ClaimsPrincipal User => this.RuntimeContext?.Security?.User ?? this.IdentityUserAccessor?.User;
        protected bool IsAuthenticated => this.User?.Identity?.IsAuthenticated ?? false;
    }
}
