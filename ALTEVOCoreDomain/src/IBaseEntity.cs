using System;
using System.Security.Claims;

namespace ALTEVO.Core.Domain
{
    /// <summary>
    /// Specifies the base requirements for business objects having common record auditing & revision control properties.
    /// </summary>
    public interface IBaseEntity : IEntity
    {
        /// <summary>
        ///  Gets a value indicating whether the domain object is submitted or not.
        /// </summary>
        bool Released { get; }

        /// <summary>
        /// Gets a value indicating whether the domain object is marked as deleted or not.
        /// </summary>
        bool Deleted { get; }

        /// <summary>
        /// Gets the last modified by identifier.
        /// </summary>
        string ModifiedBy { get; }

        /// <summary>
        /// Gets the last modified points in time (UTC basis).
        /// </summary>
        DateTime ModifiedOn { get; }

        /// <summary>
        /// Gets the created by identifier.
        /// </summary>
        string CreatedBy { get; }

        /// <summary>
        /// Gets the created points in time (UTC basis).
        /// </summary>
        DateTime CreatedOn { get; }

        /// <summary>
        /// Record touch tracking.
        /// </summary>
        /// <param name="user">The authenticated user claims principal.</param>
        void Touched(ClaimsPrincipal user);

        /// <summary>
        /// Flags this business object as submitted / released.
        /// </summary>
        /// <param name="user">The authenticated user claims principal.</param>
        /// <returns><c>true</c> if not already submitted, otherwise <c>false</c>.</returns>
        bool MarkAsReleased(ClaimsPrincipal user);

        /// <summary>
        /// Flags this business object as deleted.
        /// </summary>
        /// <param name="user">The authenticated user claims principal.</param>
        /// <returns><c>true</c> if not already deleted, otherwise <c>false</c>.</returns>
        bool MarkAsDeleted(ClaimsPrincipal user);

        /// <summary>
        /// Flags this business object as undeleted.
        /// </summary>
        /// <param name="user">The authenticated user claims principal.</param>
        /// <returns><c>true</c> if not already undeleted, otherwise <c>false</c>.</returns>
        bool MarkAsUndeleted(ClaimsPrincipal user);

        /// <summary>
        /// Flags this business object as unsubmitted / unreleased.
        /// </summary>
        /// <param name="user">The authenticated user claims principal.</param>
        /// <returns><c>true</c> if not already unsubmitted, otherwise <c>false</c>.</returns>
        bool MarkAsUnreleased(ClaimsPrincipal user);
    }
}
