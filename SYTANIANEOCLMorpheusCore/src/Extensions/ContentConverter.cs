/*
 * Converts HTML text to Markdown through one ReverseMarkdown converter kept per instance; null,
 * empty or whitespace-only input throws instead.
 */
using ReverseMarkdown;

namespace SYTANIA.NEO.CL.Morpheus.Core.Extensions;

public class ContentConverter : IContentConverter
{
    private Converter _converter = new Converter();

    public string Html2Markdown(string htmlContent)
    {
        if (string.IsNullOrWhiteSpace(htmlContent))
        {
            throw new ArgumentNullException(nameof(htmlContent));
        }

        return _converter.Convert(htmlContent);
    }
}
