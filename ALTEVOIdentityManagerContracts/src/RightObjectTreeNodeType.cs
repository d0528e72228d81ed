namespace ALTEVO.IdentityManager.Contracts
{
    /// <summary>
    /// Defines right tree hierarchy node type. Identify parent right object group to which child element relates with.
    /// </summary>
    public enum RightObjectTreeNodeType
    {
        /// <summary>
        /// Starts at 1, so default 0 is not a valid node type.
        /// </summary>
        RightObjectGroup = 1,
        RightObject = 2,
    }
}
