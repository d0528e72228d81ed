namespace ALTEVO.IdentityManager.Contracts
{
    /// <summary>
    /// Defines permission tree hierarchy node type. Identify parent Group to which child element relates with.
    /// </summary>
    public enum PermissionTreeNodeType
    {
        /// <summary>
        /// Values 0 to 9 are group nodes and 10 to 18 right object nodes; keep the split when
        /// adding members.
        /// </summary>
        Group = 0,
        GroupMenu = 1,
        GroupTopMenu = 2,
        GroupApi = 3,
        GroupConnector = 4,
        GroupDataTemplate = 5,
        GroupWidget = 6,
        GroupEntity = 7,
        GroupGeneral = 8,
        GroupUIElement = 9,
        RightObjectMenu = 10,
        RightObjectTopMenu = 11,
        RightObjectConnector = 12,
        RightObjectApi = 13,        
        RightObjectGeneral = 14,
        RightObjectDataTemplate = 15,
        RightObjectWidget = 16,
        RightObjectEntity = 17,
        RightObjectUIElement = 18
    }
}
