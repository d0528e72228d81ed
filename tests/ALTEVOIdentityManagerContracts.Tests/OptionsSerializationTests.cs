/*
 * Checks that JSON naming an options kind in its OptionsType field is read by Newtonsoft.Json into
 * that concrete options class inside an ApplicationRightsObject, with its fields kept.
 */
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.IdentityManager.Contracts.MetadataImports;
using Newtonsoft.Json;
using Xunit;

namespace ALTEVOIdentityManagerContracts.Tests;

/// <summary>010's polymorphic options: a rights object's options keep their kind over the wire.</summary>
public class OptionsSerializationTests
{
    [Fact]
    public void Rights_object_options_come_back_as_their_own_kind()
    {
        var json = "{\"Code\":\"RestAPI-InvoicesController\",\"Options\":[{\"OptionsType\":\"RightObjectApiEndpointOptions\",\"Route\":\"api/invoices\",\"EndpointType\":1}]}";
        var right = JsonConvert.DeserializeObject<ApplicationRightsObject>(json);
        // Assert.Single fails unless exactly one option came back, and Assert.IsType fails on a
        // base class or any other class, so both the count and the exact kind are checked.
        var options = Assert.IsType<RightsObjectApiEndpointOptionsModelCreate>(Assert.Single(right.Options));
        Assert.Equal("api/invoices", options.Route);
        Assert.Equal(ApiEndpointType.RestAPI, options.EndpointType);
    }
}
