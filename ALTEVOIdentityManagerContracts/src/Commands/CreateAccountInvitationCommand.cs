namespace ALTEVO.IdentityManager.Contracts.Commands
{
    /// <summary>
    /// ReturnBaseUrl falls back to the origin HTTP header when empty.
    /// </summary>
    public class CreateAccountInvitationCommand
    {
        public string UserId { get; set; }
        public DateTime Expiration { get; set; }
        public List<CustomInvitationDataItemModel> CustomData{ get; set; }

        /// <summary>
        /// BaseUrl to redirect from IDP back to User Interface where invitation has to be confirmed.
        /// If not filled out, it is used from origin HTTP header. 
        /// </summary>
        public string? ReturnBaseUrl { get; set; }
    }
}
