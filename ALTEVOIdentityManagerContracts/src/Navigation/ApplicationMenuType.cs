/*
 * Menu placement values: TopMenu is 1, SideMenu is 2.
 */
namespace ALTEVO.IdentityManager.Contracts.Navigation
{
    public enum ApplicationMenuType
    {
        TopMenu = 1,
        SideMenu = 2
    }
}
