/*
 * Stamps every Application Insights telemetry item with a cloud role name and instance plus four
 * global properties. All values are computed once in the constructor from configuration, the
 * machine and runtime, and the authorization options; Initialize only copies them onto each item.
 */
using Microsoft.ApplicationInsights.Channel;
using Microsoft.ApplicationInsights.Extensibility;
using ALTEVO.IdentityManager.AspNetCore.Authorization.Config;
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.Options;
using System;

namespace ALTEVO.Core.Telemetry.Client.AspNetCore
{
    public class AltevoTelemetryInitializer : ITelemetryInitializer
    {
        private const string EnvironmentKey = "environment";
        private const string SdkNameKey = "sdkName";
        private const string SdkVersionKey = "sdkVersion";
        private const string AltevoApplicationCodeKey = "altevo_application_code";

        private readonly string roleName;
        private readonly string instance;
        private readonly string environment;
        private readonly string sdkName;
        private readonly string sdkVersion;
        private readonly string altevoApplicationCode;

        public AltevoTelemetryInitializer(IConfiguration configuration, 
                                        IOptions<AuthorizationServiceOptions> authorizationServiceOptions)
        {
            // A missing "Telemetry" section leaves the role name unset.
            TelemetryOptions telemetryOptions = configuration.GetSection("Telemetry").Get<TelemetryOptions>();

            roleName = telemetryOptions?.ServiceName;

            // A minute-resolution UTC timestamp of construction, twelve digits in yyyyMMddHHmm
            // form; the initializer is registered as a singleton, so it stays fixed for the
            // process, and processes started in the same minute share it.
            instance = DateTime.UtcNow.ToString("yyyyMMddHHmm");

            // The environment property holds the machine name, falling back to "unknown" when it
            // is blank.
            environment = Environment.MachineName;
            if (string.IsNullOrWhiteSpace(environment)) 
                environment = "unknown";

            sdkName = "dotnet";
            sdkVersion = Environment.Version.ToString();

            // May be null when the options or the code are absent; the null is still added as a
            // property value.
            altevoApplicationCode = authorizationServiceOptions?.Value?.ApplicationCode;
        }

        public void Initialize(ITelemetry telemetry)
        {
            // Imposto il RoleName e RoleInstance
            telemetry.Context.Cloud.RoleName = roleName;
            // RoleName and RoleInstance are overwritten on every item, whereas the global
            // properties below are added only when missing, keeping any value set earlier.
            telemetry.Context.Cloud.RoleInstance = instance;

            // Le Global Properties sono le TELEMETRY CUSTOM DIMENSIOS (che appaiono nella Search)

            if (!telemetry.Context.GlobalProperties.ContainsKey(EnvironmentKey))
                telemetry.Context.GlobalProperties.Add(EnvironmentKey, environment);

            if (!telemetry.Context.GlobalProperties.ContainsKey(SdkNameKey))
                telemetry.Context.GlobalProperties.Add(SdkNameKey, sdkName);

            if (!telemetry.Context.GlobalProperties.ContainsKey(SdkVersionKey))
                telemetry.Context.GlobalProperties.Add(SdkVersionKey, sdkVersion);

            if (!telemetry.Context.GlobalProperties.ContainsKey(AltevoApplicationCodeKey))
                telemetry.Context.GlobalProperties.Add(AltevoApplicationCodeKey, altevoApplicationCode);
        }
    }

}
