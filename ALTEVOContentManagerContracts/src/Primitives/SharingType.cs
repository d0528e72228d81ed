/*
 * Sharing levels are numbered from 1, so the default value zero matches no named member.
 */
namespace ALTEVO.ContentManager.Contracts.Primitives
{
    public enum SharingType
    {
        Restricted = 1,
        AnyoneWithLink = 2,
        Public = 3
    }
}
