/*
 * Turns ASP.NET Core controller types into an application-rights definition that can be imported
 * into the identity manager. AddAssembly or AddController registers controllers. AddAssembly also
 * loads the assembly's XML documentation summaries and a ResourceManager with the cultures that
 * have resource sets. Build walks the controllers in full-name order. For each one it emits a
 * controller right followed by one right per action. Names and descriptions come from resources,
 * then from XML summaries, then from a fallback text in the default language. The registries are
 * shared mutable state, so every Add call must come before Build.
 */
using Microsoft.AspNetCore.Authorization;
using Microsoft.AspNetCore.Mvc;

using System.Collections;
using System.Globalization;
using System.Reflection;
using System.Resources;
using System.Xml.Linq;

using ALTEVO.Core.Identity.Contexts;
using ALTEVO.Core.Localization;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.IdentityManager.Contracts.MetadataImports;

namespace ALTEVO.IdentityManager.AspNetCore.Services;

public class ApiAuthorizationMetadataBuilder
{
    /// <summary>
    /// Feature code stamped on every definition; the exchange provider also uses it as the default
    /// when checking whether the stored definition is current.
    /// </summary>
    public const string FeatureCode = "API-REST";
    public const string RestAPILocalizationResourceName = "RestAPILocalization";
    /// <summary>
    /// Appended to a resource key to select the description text rather than the display name; only
    /// such keys may fall back to XML documentation.
    /// </summary>
    private const string DescriptionSuffix = "_Desc";

    /// <summary>
    /// A null resourceName turns off resource lookup, so AddAssembly creates no ResourceManager and
    /// texts come only from XML summaries or the fallbacks.
    /// </summary>
    public ApiAuthorizationMetadataBuilder(string applicationCode, string metadataVersion, string resourceName = RestAPILocalizationResourceName, string featureCode = FeatureCode)
    {
        Definition = new ApplicationRightsObjectsDefinition()
        {
            ApplicationCode = applicationCode,
            FeatureCode = featureCode,
            Version = metadataVersion,
            Rights = new List<ApplicationRightsObject>(),
        };
        ApiControllers = new List<Type>();
        XmlDocumentations = new Dictionary<Assembly, Dictionary<string, string>>();
        // Per assembly, the resource manager plus the cultures it can serve. The default-language
        // culture is always the first entry.
        ResourceMappings = new Dictionary<Assembly, (ResourceManager Manager, CultureInfo[] Cultures)>();
        ResourceName = resourceName;
    }

    private ApplicationRightsObjectsDefinition Definition { get; }
    private List<Type> ApiControllers { get;}
    private Dictionary<Assembly, Dictionary<string, string>> XmlDocumentations { get; }
    private Dictionary<Assembly, (ResourceManager Manager, CultureInfo[] Cultures)> ResourceMappings { get; }
    private string ResourceName { get; }

    /// <summary>
    /// Rights is replaced on each call, so calling Build twice returns the same list rather than a
    /// doubled one. Controllers are sorted by FullName, which keeps the output order stable however
    /// they were registered.
    /// </summary>
    public ApplicationRightsObjectsDefinition Build()
    {
        Definition.Rights = new List<ApplicationRightsObject>();
        foreach(var type in ApiControllers.OrderBy(r=>r.FullName))
        {
            ProcessingController(type);
        }
        return Definition;
    }
    public ApiAuthorizationMetadataBuilder AddAssemblies(IEnumerable<Assembly> restApiAssemblies)
    {
        foreach (var asm in restApiAssemblies)
        {
            AddAssembly(asm);
        }
        return this;
    }
    /// <summary>
    /// Any type assignable to ControllerBase is taken, abstract ones included. XML and resources
    /// are only loaded when at least one such type exists.
    /// </summary>
    public ApiAuthorizationMetadataBuilder AddAssembly(Assembly restApiAsm)
    {
        Type controllerBaseType = typeof(ControllerBase);

        // rest api controllers
        bool containsRestControllers = false;
        foreach (var type in restApiAsm.GetTypes().Where(type=> controllerBaseType.IsAssignableFrom(type)).OrderBy(r=>r.FullName))
        {
            ApiControllers.Add(type);
            containsRestControllers = true;
        }

        if (containsRestControllers)
        {
            // load xml documentation
            string xmlDocumentationRelativePath = restApiAsm.GetName().Name + ".xml";
            string xmlDocumentationFilePath = Path.Combine(AppContext.BaseDirectory, xmlDocumentationRelativePath);
            if (File.Exists(xmlDocumentationFilePath))
            {
                // Dictionary.Add throws if the same assembly is added a second time.
                XmlDocumentations.Add(restApiAsm, ParseXmlDocumentation(xmlDocumentationFilePath));
            }

            // load resource manager + available cultures
            if (ResourceName is not null)
            {
                // The base name takes the form "<AssemblyName>.Resources.<ResourceName>", for
                // example MyApi.Resources.RestAPILocalization.
                string resourceResourceName = restApiAsm.GetName().Name + ".Resources." + ResourceName;
                var manifestResourceNames = restApiAsm.GetManifestResourceNames();
                ResourceManager resourceManager = new ResourceManager(resourceResourceName, restApiAsm);
                // The default culture is listed even without its own resource set, so lookups can
                // still reach neutral resources for it.
                List<CultureInfo> cultures = new List<CultureInfo>()
                {
                    CultureInfo.GetCultureInfoByIetfLanguageTag(LocalizationContext.DefaultLanguageCode)
                };
                foreach (CultureInfo culture in CultureInfo.GetCultures(CultureTypes.AllCultures))
                {
                    try
                    {
                        if(culture.Equals(CultureInfo.InvariantCulture))
                        {
                            continue;
                        }
                        // With createIfNotExists true and tryParents false, the result is null
                        // unless that exact culture has a resource set, so only cultures with real
                        // translations are kept.
                        var rs = resourceManager.GetResourceSet(culture, true, false);
                        if(rs is not null)
                            cultures.Add(culture);
                    }
                    catch (CultureNotFoundException)
                    {
                    }
                }
                ResourceMappings.Add(restApiAsm, new(resourceManager, cultures.ToArray()));
            }
        }
        return this;
    }

    /// <summary>
    /// Maps XML doc member IDs such as "M:Ns.Type.Method(System.Int32)" or "T:Ns.Type" to their
    /// summary text. A file without a root or members element throws, and a repeated member name
    /// throws from Add.
    /// </summary>
    private Dictionary<string, string> ParseXmlDocumentation(string filePath)
    {
        XDocument xmlDef = XDocument.Load(filePath);

        Dictionary<string, string> xmlDocumentation = new Dictionary<string, string>();
        foreach(XElement el in xmlDef.Root!.Element("members")!.Elements())
        {
            string name = (string)el.Attribute("name")!;
            if(!name.StartsWith("M:") && !name.StartsWith("T:"))
            {
                continue;
            }
            XElement? summary = el.Element("summary");
            if(summary is null)
            {
                continue;
            }
            // Line breaks become spaces and the result is trimmed, so a multi-line summary becomes
            // one line of text.
            xmlDocumentation.Add(name, summary.Value.Replace('\r',' ').Replace('\n',' ').Trim());
        }
        return xmlDocumentation;
    }

    public ApiAuthorizationMetadataBuilder AddControllers(IEnumerable<Type> restApiControllers)
    {
        foreach (var type in restApiControllers)
        {
            AddController(type);
        }
        return this;
    }
    /// <summary>
    /// Rejects non-controller types with ArgumentOutOfRangeException. Duplicates are not filtered,
    /// so adding a controller twice makes Build emit its rights twice.
    /// </summary>
    public ApiAuthorizationMetadataBuilder AddController(Type restApiController)
    {
        Type controllerBaseType = typeof(ControllerBase);
        if (!controllerBaseType.IsAssignableFrom(restApiController))
        {
            throw new ArgumentOutOfRangeException(nameof(restApiController), $"Invalid rest api controller type '{restApiController.FullName}'.");
        }
        ApiControllers.Add(restApiController);
        return this;
    }

    /// <summary>
    /// Appends a controller right and its action rights to Definition.Rights. Nothing is appended
    /// when no action qualifies, for example when the controller has AllowAnonymous or declares no
    /// public instance methods.
    /// </summary>
    private void ProcessingController(Type restApiController)
    {
        var tControllerAttributes = restApiController.GetCustomAttributes(true);
        bool bControllerHasAuthorizedAtt = tControllerAttributes.OfType<AuthorizeAttribute>().Any();
        bool bControllerHasExplicitAnonymousAccess = tControllerAttributes.OfType<AllowAnonymousAttribute>().Any();
        RouteAttribute? controllerRouteAtt = tControllerAttributes.OfType<RouteAttribute>().LastOrDefault();

        ApplicationRightsObject control = new ApplicationRightsObject()
        {
            Code = $"RestAPI-" + restApiController.Name,
            Name = GetLocalizationData(restApiController,null,restApiController.Name, RemoveSuffix(restApiController.Name,"Controller")),
            Description = GetLocalizationData(restApiController,null,restApiController.Name + DescriptionSuffix,string.Empty),
            ParentCode = null,
        };

        RightsObjectApiEndpointOptionsModelCreate controlOptions = new RightsObjectApiEndpointOptionsModelCreate()
        {
            OptionsType = nameof(RightsObjectApiEndpointOptionsModelCreate),
            Route = controllerRouteAtt is null ? $"{control.Code!}" : controllerRouteAtt.Template.Replace("[controller]",control.Code!),
            EndpointType = ApiEndpointType.RestAPI,
        };
        control.Options = new RightsObjectApiEndpointOptionsModelCreate[] { controlOptions };

        List<ApplicationRightsObject> actions = new List<ApplicationRightsObject>();
        // DeclaredOnly excludes inherited members such as ControllerBase helpers. IsSpecialName
        // below drops property accessors. Ordering by name keeps action order stable.
        MethodInfo[] mis = restApiController.GetMethods(BindingFlags.DeclaredOnly | BindingFlags.Instance | BindingFlags.Public);
        foreach (MethodInfo mi in mis.OrderBy(r=>r.Name))
        {
            if (mi.IsSpecialName)
            {
                continue;
            }
            var methodAttributes = mi.GetCustomAttributes(true);
            bool bActionHasAuthorizedAtt = methodAttributes.OfType<AuthorizeAttribute>().Any();
            bool bActionHasExplicitAnonymousAccess = methodAttributes.OfType<AllowAnonymousAttribute>().Any();
            // AllowAnonymous on either the action or the controller removes the action from the
            // rights list.
            if(bActionHasExplicitAnonymousAccess || bControllerHasExplicitAnonymousAccess)
            {
                // ignorované rightsy
                continue;
            }
            RouteAttribute? actionRouteAtt = methodAttributes.OfType<RouteAttribute>().LastOrDefault();

            ApplicationRightsObject action = new ApplicationRightsObject()
            {
                Code = control.Code + "-" + mi.Name,
                Name = GetLocalizationData(restApiController,mi,control.Code + "_" + mi.Name, RemoveSuffix(mi.Name,"Async")),
                Description = GetLocalizationData(restApiController,mi, restApiController.Name + "_" + mi.Name + DescriptionSuffix,string.Empty),
                ParentCode = control.Code,
            };

            RightsObjectApiEndpointOptionsModelCreate actionOptions = new RightsObjectApiEndpointOptionsModelCreate()
            {
                OptionsType = nameof(RightsObjectApiEndpointOptionsModelCreate),
                Route = controllerRouteAtt is null ? $"" : controlOptions.Route!,
                EndpointType = ApiEndpointType.RestAPI,
            };
            if (actionRouteAtt is not null)
            {
                actionOptions.Route += "/" + actionRouteAtt.Template;
            }
            action.Options = new RightsObjectApiEndpointOptionsModelCreate[] { actionOptions };
            actions.Add(action);
        }

        if (actions.Any())
        {
            // pokud má nějaký právo, tak jej přidáme + vsetky jeho akce
            Definition.Rights.Add(control);
            foreach (var act in actions)
            {
                Definition.Rights.Add(act);
            }
        }
    }

    /// <summary>
    /// "OrdersController" with suffix "Controller" gives "Orders". A name without the suffix is
    /// returned unchanged.
    /// </summary>
    private string RemoveSuffix(string name, string suffix)
    {
        if(name.EndsWith(suffix))
        {
            return name.Remove(name.Length - suffix.Length);
        }
        return name;
    }

    /// <summary>
    /// Builds a multi-locale value in three stages. First come resource strings for each mapped
    /// culture. Next, for _Desc keys only, the XML summary in the default language if no resource
    /// supplied it. Last, defaultLocalizationData in the default language if that locale is still
    /// missing. The default language therefore always ends up present.
    /// </summary>
    private LocalizedValue<string> GetLocalizationData(Type restApiController, MemberInfo? actionMember, string resourceName, string defaultLocalizationData)
    {
        var localization = new LocalizedValue<string>()
        {
            Values = new List<LocalizedValueItem<string>>()
        };

        // resource localization if possible
        if (ResourceMappings.TryGetValue(restApiController.Assembly, out var cultureMap))
        {
            foreach (var culture in cultureMap.Cultures)
            {
                // GetString returns null when the key is missing for that culture, and such
                // cultures are left out.
                string? localizedValue = cultureMap.Manager.GetString(resourceName, culture);
                if (localizedValue is not null)
                {
                    localization.Values.Add(new LocalizedValueItem<string>()
                    {
                        Locale = culture.Name,
                        Value = localizedValue,
                    });
                }
            }
        }

        // try to load localization info from xml documentation
        if (resourceName.EndsWith(DescriptionSuffix) && XmlDocumentations.TryGetValue(restApiController.Assembly, out var xmlDocumentation))
        {
            if (!localization.Values.Any(r => r.Locale == LocalizationContext.DefaultLanguageCode))
            {
                string? xmlResourceName = null;
                if(actionMember is MethodInfo mi)
                {
                    // Rebuilds the XML doc ID from parameter full names. GetThing(int, string)
                    // becomes "M:Ns.OrdersController.GetThing(System.Int32,System.String)". A
                    // method without parameters has no parentheses, matching the compiler's ID
                    // format.
                    string parameters = string.Join(",", mi.GetParameters().Select(r => r.ParameterType.FullName));
                    if (string.IsNullOrWhiteSpace(parameters))
                        xmlResourceName = $"M:{mi.DeclaringType}.{mi.Name}";
                    else
                        xmlResourceName = $"M:{mi.DeclaringType}.{mi.Name}({parameters})";
                }
                else
                {
                    // With no method given, the controller's type summary is used, as in
                    // "T:Ns.OrdersController".
                    xmlResourceName = $"T:{restApiController.FullName}";
                }
                

                if (xmlDocumentation.TryGetValue(xmlResourceName, out var localizedValue))
                {
                    localization.Values.Add(new LocalizedValueItem<string>()
                    {
                        Locale = LocalizationContext.DefaultLanguageCode,
                        Value = localizedValue,
                    });
                }
            }
        }
        // add default to localization if there is no localization in the default language
        if (!localization.Values.Any(r => r.Locale == LocalizationContext.DefaultLanguageCode))
        {
            localization.Values.Add(new LocalizedValueItem<string>()
            {
                Locale = LocalizationContext.DefaultLanguageCode,
                Value = defaultLocalizationData,
            });
        }
        return localization;
    }
}
