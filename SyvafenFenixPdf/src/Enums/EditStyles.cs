/*
 * Declares an empty sealed class; it defines no members.
 */
namespace Syvafen.Fenix.Pdf.Enums
{
    public sealed class EditStyles
    {

    }
}
