/*
 * Checks four core pieces: LocalizedValue fallbacks, a polymorphic JSON converter that picks the
 * subtype named by $type, the default Newtonsoft settings, and platform health checks registered
 * from an options type. RunChecksAsync builds a fresh service provider on each call, configures
 * ProbeOptions to fail, and runs only checks tagged readiness. As a result, the mode alone decides
 * whether the failing probe counts.
 */
using System.Runtime.Serialization;
using ALTEVO.Core.HealthChecks;
using ALTEVO.Core.HealthChecks.Extensions;
using ALTEVO.Core.HealthChecks.Helpers;
using ALTEVO.Core.Localization;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Serialization;
using ALTEVO.Core.Serialization.Configuration;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Diagnostics.HealthChecks;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Logging.Abstractions;
using Microsoft.Extensions.Options;
using Newtonsoft.Json;
using Xunit;

namespace ALTEVOCore.Tests;

public class CoreTypesTests
{
    [Fact]
    public void Translate_FallsBackToTheFallbackLocale_ThenToTheFallbackValue()
    {
        var name = new LocalizedValue<string>(("cs-CZ", "Aktivní"), ("en-US", "Active"));

        // The arguments are the requested locale, the fallback value and the fallback locale. Here
        // cs-CZ matches directly.
        Assert.Equal("Aktivní", name.Translate("cs-CZ", null, "en-US"));
        // sk-SK is missing, so the text for the fallback locale en-US is returned.
        Assert.Equal("Active", name.Translate("sk-SK", null, "en-US"));
        // Neither sk-SK nor en-US exists, so the fallback value, an empty string here, is
        // returned.
        Assert.Equal("", new LocalizedValue<string>(("de-DE", "Aktiv")).Translate("sk-SK", "", "en-US"));
    }

    /// <summary>
    /// The KnownType attributes name the subtypes, and the converter receives the suffix Model. The
    /// test shows that a $type of WidgetOptions resolves to WidgetOptionsModel.
    /// </summary>
    [JsonConverter(typeof(PolymorphismModelJsonConverter<OptionsModel>), new object[] { new string[] { "Model" } })]
    [KnownType(typeof(NavigationOptionsModel))]
    [KnownType(typeof(WidgetOptionsModel))]
    public abstract class OptionsModel
    {
        [JsonProperty("$type")]
        public string Type { get; set; }
    }

    public class NavigationOptionsModel : OptionsModel
    {
        public string Url { get; set; }
    }

    public class WidgetOptionsModel : OptionsModel
    {
        public int Size { get; set; }
    }

    [Fact]
    public void PolymorphicModel_IsReadAsTheSubtypeItsDiscriminatorNames()
    {
        var items = JsonConvert.DeserializeObject<List<OptionsModel>>(
            "[{\"$type\":\"NavigationOptionsModel\",\"Url\":\"/a\"},{\"$type\":\"WidgetOptions\",\"Size\":3}]");

        Assert.Equal("/a", Assert.IsType<NavigationOptionsModel>(items[0]).Url);
        Assert.Equal(3, Assert.IsType<WidgetOptionsModel>(items[1]).Size);
        // An unknown discriminator throws; it does not yield null or the base type.
        Assert.Throws<JsonSerializationException>(() => JsonConvert.DeserializeObject<OptionsModel>("{\"$type\":\"Unknown\"}"));
    }

    [Fact]
    public void NewtonsoftSettings_KeepDictionaryKeysAsGiven()
    {
        var settings = new JsonSerializationConfiguration().GetDefaultJsonSerializerSettings();
        var json = JsonConvert.SerializeObject(new { RoleCodes = new Dictionary<string, int> { ["Editors"] = 2 } }, settings);

        // Property names become camelCase, while dictionary keys keep their case.
        Assert.Equal("{\"roleCodes\":{\"Editors\":2}}", json);
    }

    public class ProbeOptions : IPlatformHealthCheckableOptions<ProbeCheck>
    {
        public HealthCheckMode HealthCheckMode { get; set; }
        public bool Fail { get; set; }
    }

    /// <summary>
    /// Options is the ProbeOptions value handed to the base class, and its Fail flag decides the
    /// result.
    /// </summary>
    public class ProbeCheck(IOptions<ProbeOptions> options, ILogger<ProbeCheck> logger) : PlatformHealthCheck<ProbeOptions>(options.Value, logger)
    {
        protected override Task<HealthCheckResult> PlatformHealthCheckAsync(HealthCheckContext context, CancellationToken cancellationToken)
            => Task.FromResult(Options.Fail ? HealthCheckResult.Unhealthy("probe failed") : HealthCheckResult.Healthy());
    }

    private static async Task<HealthReport> RunChecksAsync(HealthCheckMode mode)
    {
        var services = new ServiceCollection().AddLogging();
        // The test never names ProbeCheck, yet the unhealthy report shows AddPlatformChecks
        // registers it with the readiness tag.
        services.AddHealthChecks().AddPlatformChecks();
        services.Configure<ProbeOptions>(o => { o.Fail = true; o.HealthCheckMode = mode; });
        using var provider = services.BuildServiceProvider();
        return await provider.GetRequiredService<HealthCheckService>().CheckHealthAsync(r => r.Tags.Contains("readiness"));
    }

    [Fact]
    public async Task PlatformChecks_RunTheConfiguredOptionsCheck_UnlessItsModeDisablesIt()
    {
        var report = await RunChecksAsync(HealthCheckMode.Default);
        Assert.Equal(HealthStatus.Unhealthy, report.Status);
        // The simple response is just the name of the overall status.
        Assert.Equal("Unhealthy", HealthCheckResponseHelper.GetSimpleHealthCheckResponse(report));
        Assert.Contains("probe failed", HealthCheckResponseHelper.GetExtendedHealthCheckResponse(report));

        // Disabled mode leaves the probe out, so the report is healthy even though Fail is still
        // true.
        Assert.Equal(HealthStatus.Healthy, (await RunChecksAsync(HealthCheckMode.Disabled)).Status);
    }
}
