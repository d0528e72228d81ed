#nullable enable
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.IdentityManager.Contracts.CodeBoolean;
using ALTEVO.IdentityManager.Contracts.CodeBooleans;
using ALTEVO.IdentityManager.Contracts.CodeNumeric;
using ALTEVO.IdentityManager.Contracts.CodeNumerics;
using ALTEVO.IdentityManager.Contracts.CodeString;
using ALTEVO.IdentityManager.Contracts.CodeStrings;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;
using System;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.IdentityManager.Connector;

/// <summary>
/// REST API connector
/// </summary>
public partial class IdentityManagerClient
{
    /// <summary>
    /// Create option
    /// </summary>
    /// <param name="groupId">Identifier of rights object group.</param>
    /// <param name="model">Request body.</param>
    /// <param name="accessLevel">Indicates on which level should be the record created.</param>
    /// <param name="cancellationToken">The cancellation instruction.</param>
    /// <returns>Type agnostic representation of option</returns>
    private async Task<TOptionModel?> CreateOptionAsync<TOptionModel, TOptionModelCreate>(
        string groupId,
        TOptionModelCreate model,
        DataAccessLevel accessLevel,
        CancellationToken cancellationToken = default(CancellationToken))
        where TOptionModel : RightsObjectGroupOptionsModel
        where TOptionModelCreate : RightsObjectGroupOptionsModelCreate
    {
        cancellationToken.ThrowIfCancellationRequested();

        // Both create and update use the same base path, with the escaped group id as its own
        // segment.
        var path = $"{ApiVersionPrefix}/RightObjectGroupOptions/{Uri.EscapeDataString(groupId)}";

        Logger.LogDebug($"Create option '{model.OptionsType}' data to {this.CombineUri(path)}");

        // The body is attached later through WithBody, so the generic create model is serialized
        // as its concrete type.
        var request = await this.AddAuthenticationAndHeaders(this.Client.PostAsync(path), cancellationToken);

        return await request
            .WithBody(model)
            .WithArgument("accessLevel", accessLevel)
            .WithOptions(throwOnError: false)
            .WithCancellationToken(cancellationToken)
            .As<TOptionModel?>();
    }

    /// <summary>
    /// Update option
    /// </summary>
    /// <param name="groupId">Identifier of rights object group.</param>
    /// <param name="optionsId">Identifier of options.</param>
    /// <param name="accessLevel">Indicates from which level should be the record updated.</param>
    /// <param name="cancellationToken">The cancellation instruction.</param>
    /// <returns>Type agnostic representation of option</returns>
    private async Task<TOptionModel?> UpdateOptionAsync<TOptionModel>(
        string groupId,
        string optionsId,
        DataAccessLevel accessLevel,
        CancellationToken cancellationToken = default(CancellationToken))
        where TOptionModel : RightsObjectGroupOptionsModel
    {
        cancellationToken.ThrowIfCancellationRequested();

        // Both ids are escaped one by one, so each stays inside its own path segment.
        var path = $"{ApiVersionPrefix}/RightObjectGroupOptions/{Uri.EscapeDataString(groupId)}/{Uri.EscapeDataString(optionsId)}";

        Logger.LogDebug($"Update option metadata {this.CombineUri(path)}");

        var request = await this.AddAuthenticationAndHeaders(this.Client.PutAsync(path), cancellationToken);

        // Only the access level is sent, as a query argument. A failed call returns null or the
        // error body instead of throwing.
        return await request
            .WithArgument("accessLevel", accessLevel)
            .WithOptions(throwOnError: false)
            .WithCancellationToken(cancellationToken)
            .As<TOptionModel?>();
    }
}
