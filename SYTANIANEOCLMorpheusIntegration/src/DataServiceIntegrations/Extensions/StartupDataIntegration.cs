/*
 * Registers the data-service integration in a dependency-injection container. Client and
 * identity-provider settings are bound from configuration sections, and the connector, tenant
 * configuration cache, metadata exchange provider and synchronization service are added as
 * transient services. The scoped data-service clients are built by factories that resolve, at
 * resolve time, a logger, a token provider of the chosen type and all registered request header
 * providers. Their options come from the bound configuration or, when a delegate is given, from a
 * default instance that the delegate edits.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.TokenProviders;
using ALTEVO.DataService.Connector;
using ALTEVO.DataService.Connector.Options;
using ALTEVO.DataService.Edge.Client;
using ALTEVO.DataService.Edge.Client.Options;
using ALTEVO.IdentityProvider.AspNetCore.Extensions;
using ALTEVO.IdentityProvider.Connector.Options;
using SYTANIA.NEO.CL.Morpheus.Core;
using SYTANIA.NEO.CL.Morpheus.Integration.DataModels;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Clients;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Connectors;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Models;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Providers;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Services;
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using System;
using System.Collections.Generic;
using System.Reflection;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Extensions;

internal static class StartupDataIntegration
{
	/// <summary>
	/// The entrypoint method for configuring integration with the data service for any specific integration.
	/// </summary>
	/// <param name="dataTransformations"> 
	/// A list of tuples, where:
	/// the <see cref="Assembly"/> describes the assemblies (<b>DLLs</b>) containing models (<see cref="IDataServiceModel"/>) and data transformations in the <b>DTS</b>.<br/>
	/// the <see cref="string"/> describes the search pattern (<b>regex</b>) for assembly files containing the models and data transformations. <br/>
	/// <br/>
	/// </param>
	internal static IServiceCollection AddDataIntegration<Options>(this IServiceCollection services, IConfiguration configuration, IList<(Assembly DataTransformationAssembly, string DataTransformationAssemblyFilenamePattern)> dataTransformations)
		where Options : class, IDataServiceIntegrationOptions
	{
		// Binds the section that the client factories below read through IOptions when no options
		// delegate is passed.
		services.Configure<DataServiceClientOptions>(configuration.GetSection("DataServiceClientOptions"));
		// No delegate is passed, so both clients use the section bound above; GetRequiredService
		// throws at resolve time if ClientTokenProvider is not registered in the container.
		services.AddDataServiceClientExtended<ClientTokenProvider>();

		services.AddTransient<IDataServiceIntegrationConnector, DataServiceIntegrationConnector<Options>>();
		services.AddTransient<IDataServiceConfigurationTenantCache, DataServiceConfigurationTenantCache<Options>>();
		services.AddTransient<IDataServiceMetadataExchangeProvider, DataServiceMetadataExchangeProvider>();
		services.AddTransient<IDataSynchronizationService, DataSynchronizationService>();

		// Identity Provider is using to resolve Principal Provided in TenantClaims token.
		services.Configure<IdentityProviderClientOptions>(configuration.GetSection("IdentityProviderClientOptions"));
		services.AddIdentityProviderClient();

		// The lambda captures the dataTransformations list given to this call, and the container
		// keeps one DataServiceMetadata built from it.
		services.AddSingleton<IDataServiceMetadata>((service) => new DataServiceMetadata(dataTransformations));

		return services;
	}

	/// <summary>
	/// Overload that resolves the token provider by the IConnectorTokenProvider interface instead
	/// of a concrete type.
	/// </summary>
	private static IServiceCollection AddDataServiceClientExtended(this IServiceCollection services, Action<DataServiceClientOptions> options = null)
	{
		return services.AddDataServiceClientExtended<IConnectorTokenProvider>(options);
	}

	private static IServiceCollection AddDataServiceClientExtended<T>(this IServiceCollection services, Action<DataServiceClientOptions> options = null)
		where T : IConnectorTokenProvider
	{
		// IDataServiceClient is resolved by forwarding to the ICustomDataServiceClient
		// registration, so within one scope both interfaces give the same instance.
		services.AddScoped<IDataServiceClient>((sp) => sp.GetRequiredService<ICustomDataServiceClient>());

		services.AddScoped<ICustomDataServiceClient>((sp) =>
		{
			ILogger<CustomDataServiceClient> logger = sp.GetRequiredService<ILogger<CustomDataServiceClient>>();
			T tokenProvider = sp.GetRequiredService<T>();
			var requestHeaderProviders = sp.GetServices<IRequestHeaderProvider>();

			// Without a delegate, the client receives the IOptions bound from configuration.
			if (options == null)
			{
				return new CustomDataServiceClient(
					sp.GetRequiredService<IOptions<DataServiceClientOptions>>(),
					logger,
					tokenProvider,
					requestHeaderProviders
				);
			}
			else
			{
				// The delegate edits the instance returned by DataServiceClientOptions.Default,
				// and the result is wrapped with Options.Create, so configuration-bound values are
				// not read in this branch.
				DataServiceClientOptions optionsInstance = DataServiceClientOptions.Default;
				options.Invoke(optionsInstance);

				return new CustomDataServiceClient(
					Microsoft.Extensions.Options.Options.Create(optionsInstance),
					logger,
					tokenProvider,
					requestHeaderProviders
				);
			}
		});

		// The edge client takes only BaseUrl, copied from the data-service client options into a
		// new DataServiceAgentOptions.
		services.AddScoped<IDataServiceEdgeClient>((sp) =>
		{
			ILogger<DataServiceEdgeClient> logger = sp.GetRequiredService<ILogger<DataServiceEdgeClient>>();
			T tokenProvider = sp.GetRequiredService<T>();
			var requestHeaderProviders = sp.GetServices<IRequestHeaderProvider>();

			if (options == null)
			{
				// Resolve Data AGT URL from services.Configure<DataServiceClientOptions>(...)
				IOptions<DataServiceClientOptions> satOptions = sp.GetRequiredService<IOptions<DataServiceClientOptions>>();
				// The null-conditional operator keeps a null Value from throwing; BaseUrl is then
				// null.
				var localOptions = new DataServiceAgentOptions() { BaseUrl = satOptions.Value?.BaseUrl };

				return new DataServiceEdgeClient(
					localOptions,
					logger,
					tokenProvider,
					requestHeaderProviders
				);
			}
			else
			{
				DataServiceClientOptions optionsInstance = DataServiceClientOptions.Default;
				options.Invoke(optionsInstance);

				var localOptions = new DataServiceAgentOptions() { BaseUrl = optionsInstance.BaseUrl };

				// Options.Create wraps the local agent options for the constructor overload that
				// takes IOptions.
				return new DataServiceEdgeClient(
					Microsoft.Extensions.Options.Options.Create(localOptions),
					logger,
					tokenProvider,
					requestHeaderProviders
				);
			}
		});

		return services;
	}
}
