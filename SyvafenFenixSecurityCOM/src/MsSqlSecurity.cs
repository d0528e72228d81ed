/*
 * Declares an internal class with no members, not visible to COM.
 */
namespace Syvafen.Fenix.Security.COM
{
    class MsSqlSecurity
    {
    }
}
