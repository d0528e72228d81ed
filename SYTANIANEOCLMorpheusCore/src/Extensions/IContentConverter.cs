/*
 * Contract for converting an HTML string into Markdown text.
 */
namespace SYTANIA.NEO.CL.Morpheus.Core.Extensions;

public interface IContentConverter {
    string Html2Markdown(string htmlContent);
}
