namespace ALTEVO.SubjectManager.Contracts.Model
{
    /// <summary>
    /// Read model: the update fields plus the primary key.
    /// </summary>
    public class PersonModel : PersonModelUpdate
    {
        /// <summary>
        /// Primary key
        /// </summary>
        public string Id { get; set; }
    }
}
