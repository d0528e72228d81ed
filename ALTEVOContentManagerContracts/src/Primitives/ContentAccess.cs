namespace ALTEVO.ContentManager.Contracts.Primitives
{

    /// <summary>
    /// Older access setting. It is kept for obsolete properties, and Auto is the 0 default.
    /// </summary>
    public enum ContentAccess
    {
        /// <summary>
        /// Default. Represents private access.
        /// </summary>
        Auto,
        /// <summary>
        /// Non-anonymous access is available.
        /// </summary>
        Private,
        /// <summary>
        /// Anonymous access are available.
        /// </summary>
        Public
    }
}
