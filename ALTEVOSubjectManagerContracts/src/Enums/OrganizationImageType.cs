/*
 * Organization image kinds, each valued a distinct power of two: 1, 2, 4, 8.
 */
namespace ALTEVO.SubjectManager.Contracts.Enums
{
    public enum OrganizationImageType
    {
        Picture = 1,
        Wallpaper = 2,
        HorizontalLogo = 4,
        Icon = 8,
    }
}
