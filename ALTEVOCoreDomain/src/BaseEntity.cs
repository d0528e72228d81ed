using System;
using System.Security.Claims;
using ALTEVO.Core.Domain.Contracts;

namespace ALTEVO.Core.Domain
{
    /// <summary>
    /// Represents the base class for business objects having common record auditing & revision control properties.
    /// </summary>
    public abstract class BaseEntity<TKey> : Entity<TKey>, IBaseEntity<TKey>
    {
        /// <summary>
        /// Represents the client identifier claim type for the client credentials.
        /// </summary>
        private const string ClaimTypeClientId = "client_id";

        /// <summary>
        /// Parameterless constructor leaves all audit fields unset; only the (id, user) constructor
        /// stamps CreatedBy and CreatedOn.
        /// </summary>
        protected BaseEntity()
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="BaseEntity{TKey}"/> class.
        /// </summary>
        /// <param name="id">The unique identifier for the entity.</param>
        /// <param name="user">The authenticated user claims principal.</param>
        /// <exception cref="System.ArgumentNullException">Will be thrown is the user argument is null.</exception>
        protected BaseEntity(TKey id, ClaimsPrincipal user)
            : base(id)
        {
            if (user == null) throw new ArgumentNullException(nameof(user));

            // Touched must run first: CreatedBy and CreatedOn are copied from the modified values
            // it sets, so creation and last change share one timestamp.
            this.Touched(user);

            this.CreatedBy = this.ModifiedBy;
            this.CreatedOn = this.ModifiedOn;
        }

        /// <summary>
        ///  Gets a value indicating whether the domain object is submitted or not.
        /// </summary>
        public bool Released { get; protected set; }

        /// <summary>
        /// Gets a value indicating whether the domain object is marked as deleted or not.
        /// </summary>
        public bool Deleted { get; protected set; }

        /// <summary>
        /// Gets the last modified by identifier.
        /// </summary>
        public string ModifiedBy { get; protected set; }

        /// <summary>
        /// Gets the last modified points in time (UTC basis).
        /// </summary>
        public DateTime ModifiedOn { get; protected set; }

        /// <summary>
        /// Gets the created by identifier.
        /// </summary>
        public string CreatedBy { get; protected set; }

        /// <summary>
        /// Gets the created points in time (UTC basis).
        /// </summary>
        public DateTime CreatedOn { get; protected set; }

        /// <summary>
        /// Gets the user claims principal identifier.
        /// </summary>
        /// <returns>The user identifier value.</returns>
        protected virtual string GetUserIdentifierValueFromPrincipal(ClaimsPrincipal user)
        {
            // The identifier is resolved in order: Identity.Name, then the standard name claim,
            // then client_id for client-credential callers; null if none is present.
            if (!string.IsNullOrEmpty(user.Identity?.Name))
            {
                return user.Identity?.Name;
            }

            var nameClaims = user.FindFirst("http://schemas.xmlsoap.org/ws/2005/05/identity/claims/name");
            if (nameClaims != null)
            {
                return nameClaims.Value;
            }

            var clientIdClaims = user.FindFirst(ClaimTypeClientId);
            if (clientIdClaims != null)
            {
                return clientIdClaims.Value;
            }

            return null;
        }

        /// <summary>
        /// Record touch tracking.
        /// </summary>
        /// <param name="user">The authenticated user claims principal.</param>
        public virtual void Touched(ClaimsPrincipal user)
        {
            // ModifiedBy may become null when the principal carries none of the recognised
            // identifiers.
            ModifiedBy = this.GetUserIdentifierValueFromPrincipal(user);
            // Always UTC, matching the CreatedOn and ModifiedOn contract.
            ModifiedOn = DateTime.UtcNow;
        }

        /// <summary>
        /// Flags this business object as deleted.
        /// </summary>
        /// <param name="user">The authenticated user claims principal.</param>
        /// <returns><c>true</c> if not already deleted, otherwise <c>false</c>.</returns>
        public virtual bool MarkAsDeleted(ClaimsPrincipal user)
        {
            // Idempotent: a repeat call returns false and leaves ModifiedBy and ModifiedOn
            // untouched.
            if (Deleted)
            {
                return false;
            }

            Deleted = true;
            Touched(user);
            return true;
        }

        /// <summary>
        /// Flags this business object as submitted / released.
        /// </summary>
        /// <param name="user">The authenticated user claims principal.</param>
        /// <returns><c>true</c> if not already submitted, otherwise <c>false</c>.</returns>
        public virtual bool MarkAsReleased(ClaimsPrincipal user)
        {
            // Same rule as MarkAsDeleted: the audit fields change only on a real state transition.
            if (Released)
            {
                return false;
            }

            Released = true;
            Touched(user);
            return true;
        }

        /// <summary>
        /// Flags this business object as undeleted.
        /// </summary>
        /// <param name="user">The authenticated user claims principal.</param>
        /// <returns><c>true</c> if not already undeleted, otherwise <c>false</c>.</returns>
        public virtual bool MarkAsUndeleted(ClaimsPrincipal user)
        {
            if (!Deleted)
            {
                return false;
            }

            Deleted = false;
            Touched(user);
            return true;
        }

        /// <summary>
        /// Flags this business object as unsubmitted / unreleased.
        /// </summary>
        /// <param name="user">The authenticated user claims principal.</param>
        /// <returns><c>true</c> if not already unsubmitted, otherwise <c>false</c>.</returns>
        public virtual bool MarkAsUnreleased(ClaimsPrincipal user)
        {
            if (!Released)
            {
                return false;
            }

            Released = false;
            Touched(user);
            return true;
        }

        /// <summary>
        /// In-memory counterpart of ApplyBaseEntityFilter. Each flag pair must allow the entity's
        /// state; a filter with both flags of a pair false matches nothing.
        /// </summary>
        public bool TryEntityFilter(BaseEntityFilter entityFilter)
        {
            // Example: Released entity with filter Released=false, Unreleased=true does not match.
            var isMatchReleased =
                (this.Released && entityFilter.Released)
                ||
                (!this.Released && entityFilter.Unreleased);


            var isMatchDeleted =
                (this.Deleted && entityFilter.Deleted)
                ||
                (!this.Deleted && entityFilter.Undeleted);


            return isMatchReleased && isMatchDeleted;

        }
    }
}
