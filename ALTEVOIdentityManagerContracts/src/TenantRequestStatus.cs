namespace ALTEVO.IdentityManager.Contracts
{
    /// <summary>
    /// Waiting, Running, then Failed or Completed.
    /// </summary>
    public enum TenantRequestStatus
    {
        /// <summary>
        /// Default state of tenant request with not started execution.
        /// </summary>
        Waiting = 0,

        /// <summary>
        /// State when biling function/tenant request execution process on background has found tenant request.
        /// It is important when we have more processes that can work on bus message queue. 
        /// </summary>
        Running = 1,

        /// <summary>
        /// Any of the plans unit is failed. Tenant was not created - no trial period start.
        /// </summary>
        Failed = 2,

        /// <summary>
        /// Status where all billing units are completed.
        /// </summary>
        Completed = 3
    }
}
