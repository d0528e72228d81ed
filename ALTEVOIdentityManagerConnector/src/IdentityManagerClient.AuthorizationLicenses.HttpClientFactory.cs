/*
 * Wraps the identity manager's authorization and license endpoints in a fluent HTTP client. Each
 * method checks cancellation, builds a path under ApiVersionPrefix, logs it, and passes the
 * request through AddAuthenticationAndHeaders before sending. The two authorization checks set
 * ignoreHttpErrors so that any status other than 200 becomes a denial result instead of an
 * exception, while the license calls let error statuses throw. The constructors fix API version 1
 * and a device localization provider, then add a product header built from this assembly's name
 * and version.
 */
#nullable enable
using System.Net.Http.Headers;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.Options;
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Identity.Exceptions;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityManager.Connector.Options;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.IdentityManager.Contracts.Filters;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;
using System.Net;
using ALTEVO.IdentityManager.Contracts.Users;

namespace ALTEVO.IdentityManager.Connector;

public partial class IdentityManagerClient : SecuredApiClientBase<IdentityManagerClientOptions, IConnectorTokenProvider>,
    IIdentityManagerClient, IIdentityManagerClientApplicationsEndpoint, IIdentityManagerClientAuthorizationEndpoint,
    IIdentityManagerClientRightsObjectGroupsEndpoint, IIdentityManagerClientLicensesEndpoint,
    IIdentityManagerClientAccountEndpoint, IIdentityManagerClientProcessEndpoint,
    IIdentityManagerClientRightsObjectGroupOptionsEndpoint, IIdentityManagerClientRolesEndpoint,
    IIdentityManagerClientTenantRequestsEndpoint
{
    # region identity manager client interface implementation

    #region authorization
        
    public async Task<AuthorizationResultModel> IsTenantUserInRoleAsync(string roleCode,
        CancellationToken cancellationToken)
    {
        // Cancellation is checked before any URI building, logging or token work, so an
        // already-cancelled token does no network work; the same token is also attached to the
        // request.
        cancellationToken.ThrowIfCancellationRequested();

        string requestUri = $"{this.ApiVersionPrefix}/Authorization/IsInRole";
        Logger.LogDebug($"Retrieving data from {CombineUri(requestUri)}");
        // AddAuthenticationAndHeaders is awaited first and the fluent options are applied to its
        // result. Ignoring HTTP errors means 401, 403, 404 or 500 come back as a response instead
        // of throwing.
        IResponse response = await (await this.AddAuthenticationAndHeaders(Client.GetAsync(requestUri), cancellationToken))
            .WithArgument("roleCode", roleCode)
            .WithOptions(ignoreHttpErrors: true).WithCancellationToken(cancellationToken).AsResponse();

        // Only exactly 200 is deserialized. Any other status, including other 2xx codes such as
        // 204, falls through to a denial.
        if (response.Status == HttpStatusCode.OK)
        {
            AuthorizationResultModel result = await response.As<AuthorizationResultModel>();
            return result;
        }

        // The denial has no requirement, because only a role was checked. Its reason text comes
        // from the role exception's message, and the exception is never thrown.
        return new AuthorizationResultModel
        {
            AccessGranted = false,
            Requirement = null,
            Reason = new UnauthorizedAccessByRoleException(roleCode).Message
        };
    }

    public async Task<AuthorizationResultModel> IsTenantUserInRoleAsync(string applicationCode, string rightsObjectCode, Permission permission,
        CancellationToken cancellationToken)
    {
        cancellationToken.ThrowIfCancellationRequested();

        // Permission checks use POST with a JSON body, unlike the role check, which sends roleCode
        // as a query argument.
        string requestUri = $"{this.ApiVersionPrefix}/Authorization/IsPermissionValid";
        Logger.LogDebug($"Retrieving data from {CombineUri(requestUri)}");
        
        // The anonymous object's property names become the body field names, so renaming these
        // local parameters changes what the server receives.
        IResponse response = await (await this.AddAuthenticationAndHeaders(
            Client.PostAsync(requestUri, new
            {
                applicationCode, //hodnota v manageru AppCode
                rightsObjectCode, //hodnota v manageru ProjectCode
                permission
            }), cancellationToken)).WithOptions(ignoreHttpErrors: true).WithCancellationToken(cancellationToken).AsResponse();
        
        if (response.Status == HttpStatusCode.OK)
        {
            AuthorizationResultModel result = await response.As<AuthorizationResultModel>();
            return result;
        }

        // The denial echoes the three inputs as a requirement so callers can see which check
        // failed. The reason comes from the permission exception's message, and that exception is
        // never thrown.
        return new AuthorizationResultModel
        {
            AccessGranted = false,
            Requirement = new RightObjectAuthorizationRequirement
            {
                ApplicationCode = applicationCode,
                RightObjectCode = rightsObjectCode,
                Permission = permission
            },
            Reason = new UnauthorizedAccessByPermissionException(permission, rightsObjectCode,
                applicationCode).Message
        };
    }
        
    #endregion

    #region licenses

    public async Task<LicenseModel> CreateLicenseAsync(LicenseModelCreate model, CancellationToken cancellationToken)
    {
        cancellationToken.ThrowIfCancellationRequested();

        string requestUri = $"{this.ApiVersionPrefix}/Licenses";
        Logger.LogDebug($"Create license {CombineUri(requestUri)}");
        IRequest request = await this.AddAuthenticationAndHeaders(Client.PostAsync(requestUri, model), cancellationToken);
        // With ignoreHttpErrors false, a non-success status makes the client throw instead of
        // returning a partial model.
        LicenseModel result = await request.WithOptions(ignoreHttpErrors: false).WithCancellationToken(cancellationToken)
            .As<LicenseModel>();
        return result;
    }
    
    public async Task<CollectionResult<LicenseModel>> CreateLicenseDefaultRolesAsync(LicenseModelCreate model, CancellationToken cancellationToken)
    {
        cancellationToken.ThrowIfCancellationRequested();
        
        // Same body as CreateLicenseAsync but sent to a different route, and the answer is read as
        // a collection of licenses.
        string requestUri = $"{this.ApiVersionPrefix}/Licenses/WithDefaultRoles";
        Logger.LogDebug($"Create license {CombineUri(requestUri)}");
        IRequest request = await this.AddAuthenticationAndHeaders(Client.PostAsync(requestUri, model), cancellationToken);
        CollectionResult<LicenseModel> result = await request.WithOptions(ignoreHttpErrors: false).WithCancellationToken(cancellationToken)
            .As<CollectionResult<LicenseModel>>();
        return result;
    }

    public async Task<CollectionResult<LicenseModelSummary>> GetLicensesAsync(LicenseFilter? licenseFilter, PagingFilter pagingFilter, CancellationToken cancellationToken)
    {
        cancellationToken.ThrowIfCancellationRequested();
        
        string requestUri = $"{this.ApiVersionPrefix}/Licenses";
        Logger.LogDebug($"Retrieving licenses from {CombineUri(requestUri)}");
        IRequest request = Client.GetAsync(requestUri);
        // Headers are added before options and arguments. Each fluent call returns the request, so
        // the result must be reassigned to keep the change.
        request = await this.AddAuthenticationAndHeaders(request, cancellationToken);
        // Paging filter properties become query arguments on every call, whether or not a license
        // filter is given.
        request = request.WithOptions(ignoreHttpErrors: false).WithCancellationToken(cancellationToken).WithArguments(pagingFilter);
        if (licenseFilter != null)
        {
            DateTime? validFrom = licenseFilter.ValidFrom;
            DateTime? validTo = licenseFilter.ValidTo;
            // The dates are cleared before WithArguments so the filter serializer does not emit
            // them in its own format. The caller's filter object keeps both dates as null after
            // the call.
            licenseFilter.ValidFrom = null;
            licenseFilter.ValidTo = null;
            request = request.WithArguments(licenseFilter);
            if (validFrom.HasValue)
            {
                // Each date is converted to UTC and written in round-trip format. A Local value
                // becomes the matching UTC instant with a trailing Z, and an Unspecified value is
                // treated as local by ToUniversalTime.
                request = request.WithArgument("validFrom", validFrom.Value.ToUniversalTime().ToString("o")); // https://stackoverflow.com/questions/28429933/what-does-o-mean-in-datetime-tostringo
            }

            // A missing bound sends no argument, so a filter with only ValidFrom leaves the range
            // open-ended.
            if (validTo.HasValue)
            {
                request = request.WithArgument("validTo", validTo.Value.ToUniversalTime().ToString("o")); // https://stackoverflow.com/questions/28429933/what-does-o-mean-in-datetime-tostringo
            }
        }

        // Error statuses throw here because ignoreHttpErrors was set to false above.
        CollectionResult<LicenseModelSummary> result = await request.As<CollectionResult<LicenseModelSummary>>();
        return result;
    }

     public async Task<LicenseModel> GetLicenseAsync(string id, CancellationToken cancellationToken)
     {
         cancellationToken.ThrowIfCancellationRequested();

         try
         {
             // The id is inserted into the path as given, without escaping in this method.
             string requestUri = $"{ApiVersionPrefix}/Licenses/{id}";
             Logger.LogDebug($"Retrieving license {id} from {CombineUri(requestUri)}");
             IRequest request = (await AddAuthenticationAndHeaders(
                     Client.GetAsync(requestUri), cancellationToken))
                 .WithOptions(ignoreHttpErrors: false).WithCancellationToken(cancellationToken);
             LicenseModel result = await request.As<LicenseModel>();
             return result;
         }
         finally
         {
             // The token cache is cleared after every single-license call, whether it returned or
             // threw, so the next call from this client cannot reuse a token cached before this
             // one.
             ClearTokenCache();
         }
     }

    #endregion
    
    #endregion

    // region *ctors

    public IdentityManagerClient(IHttpClientFactory httpClientFactory,
        IdentityManagerClientOptions identityManagerClientOptions) : base(httpClientFactory,
        identityManagerClientOptions)
    {
        // The try/finally makes the product header get added even if creating either provider
        // throws. The exception still leaves the constructor afterwards.
        try
        {
            // Pins requests to API version 1, which ApiVersionPrefix presumably uses when paths
            // are built.
            this.ApiVersionsProvider = new ProgrammaticApiVersionProvider(ApiVersionConstants.Version1);
            this.LocalizationProvider = new DeviceLocalizationProvider();
        }
        finally
        {
            // The user-agent product token uses this assembly's name and version. It replaces any
            // default header of the same kind instead of appending a second one.
            AddOrReplaceDefaultRequestHeader(
                new ProductInfoHeaderValue(GetType().Assembly.GetName().Name, GetType().Assembly.GetName().Version.ToString()));
        }
    }

    /// <summary>
    /// Same setup as the plain-options constructor, but the options arrive wrapped in
    /// OpenApiClientOptions and are passed to the base class unchanged.
    /// </summary>
    public IdentityManagerClient(IHttpClientFactory httpClientFactory, OpenApiClientOptions<IdentityManagerClientOptions> openOptions) : base(
        httpClientFactory, openOptions)
    {
        try
        {
            this.ApiVersionsProvider = new ProgrammaticApiVersionProvider(ApiVersionConstants.Version1);
            this.LocalizationProvider = new DeviceLocalizationProvider();
        }
        finally
        {
            AddOrReplaceDefaultRequestHeader(
                new ProductInfoHeaderValue(GetType().Assembly.GetName().Name, GetType().Assembly.GetName().Version.ToString()));
        }
    }

    /// <summary>
    /// Adds an external token cache to the wrapped-options form. The cache goes to the base class,
    /// which is presumably what ClearTokenCache acts on.
    /// </summary>
    public IdentityManagerClient(IHttpClientFactory httpClientFactory, OpenApiClientOptions<IdentityManagerClientOptions> openOptions,
        IApiClientTokenCache apiClientTokenCache) : base(httpClientFactory, openOptions, apiClientTokenCache)
    {
        try
        {
            this.ApiVersionsProvider = new ProgrammaticApiVersionProvider(ApiVersionConstants.Version1);
            this.LocalizationProvider = new DeviceLocalizationProvider();
        }
        finally
        {
            AddOrReplaceDefaultRequestHeader(
                new ProductInfoHeaderValue(GetType().Assembly.GetName().Name, GetType().Assembly.GetName().Version.ToString()));
        }
    }

    /// <summary>
    /// Plain options plus an external token cache. The body is the same as the other three
    /// constructors, so a change to the setup must be made in all four.
    /// </summary>
    public IdentityManagerClient(IHttpClientFactory httpClientFactory,
        IdentityManagerClientOptions identityManagerClientOptions, IApiClientTokenCache apiClientTokenCache) : base(
        httpClientFactory, identityManagerClientOptions, apiClientTokenCache)
    {
        try
        {
            this.ApiVersionsProvider = new ProgrammaticApiVersionProvider(ApiVersionConstants.Version1);
            this.LocalizationProvider = new DeviceLocalizationProvider();
        }
        finally
        {
            AddOrReplaceDefaultRequestHeader(
                new ProductInfoHeaderValue(GetType().Assembly.GetName().Name, GetType().Assembly.GetName().Version.ToString()));
        }
    }

    // endregion *ctors
}
