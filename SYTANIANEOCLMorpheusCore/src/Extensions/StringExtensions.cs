/*
 * Fills {Name} placeholders in a string with the public property values of an object.
 */
namespace SYTANIA.NEO.CL.Morpheus.Core.Extensions;

using System.Text.RegularExpressions;

public static class StringExtensions
{
    public static string? FormatWithArgs(this string format, object args)
    {
        var properties = args.GetType().GetProperties();
        var values = properties.ToDictionary(p => p.Name, p => p.GetValue(args, null));
        // For example, "Hi {user}" with new { user = "Ann" } gives "Hi Ann"; a placeholder with no
        // matching property makes the dictionary lookup throw.
        return Regex.Replace(format, @"\{(\w+)\}", match => values[match.Groups[1].Value]?.ToString()!);
    }
}
