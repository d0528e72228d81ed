namespace ALTEVO.SubjectManager.Contracts.Enums
{
    /// <summary>
    /// Starts at 1, so 0 is not a valid image type.
    /// </summary>
    public enum PersonImageType
    {
        /// <summary>
        /// The Photo
        /// </summary>
        Photo = 1,

        /// <summary>
        /// The Wallpaper
        /// </summary>
        Wallpaper = 2
    }
}
