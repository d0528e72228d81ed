/*
 * Deletion outcome for one id.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class DeletionResultModel
    {
        /// <summary>
        /// This is the only constructor, so every instance needs both the id and the success flag.
        /// </summary>
        public DeletionResultModel(string id, bool success)
        {
            this.Id = id;
            this.Success = success;
        }

        public string Id { get; set; }
        public bool Success { get; set; }
    }
}
