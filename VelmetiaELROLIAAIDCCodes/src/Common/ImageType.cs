namespace Velmetia.ELROLIA.AIDCCodes.Common
{
    /// <summary>
    /// Typ výstupního obrázku
    /// </summary>
    public enum ImageType
    {
        Gif,
        Png,
        Bmp,
        Jpeg,
        Tiff,
        Svg,
        Wmf
    }
}
