namespace ALTEVO.IdentityManager.Contracts
{
    using System.ComponentModel.DataAnnotations;

    /// <summary>
    /// Self-registration request. Username, first name, last name, email and captcha are required;
    /// email must pass the address check and the organization phone the phone check.
    /// </summary>
    public class RegisterModel
    {
        [Required]
        public string Username { get; set; }

        [Required]
        public string Firstname { get; set; }

        [Required]
        public string Lastname { get; set; }

        public string TitlePre { get; set; }

        public string TitlePost { get; set; }

        public string PhoneNumber { get; set; }

        [Required]
        [EmailAddress]
        public string Email { get; set; }

        /// <summary>
        /// Password carries no Required attribute, so a registration may arrive without one.
        /// </summary>
        [DataType(DataType.Password)]
        public string Password { get; set; }

        public bool Community { get; set; }

        /// <summary>
        /// Gets or sets the locale/language.
        /// </summary>
        /// <value>
        /// The locale.
        /// </value>
        public string Locale { get; set; }

        public string ReturnUrl { get; set; }

        /// <summary>
        /// Origin url of Registration. It is needed for redirection to next step for register flow.
        /// </summary>
        public string OriginUrl { get; set; }

        /// <summary>
        /// Gets or sets the name of the organization.
        /// </summary>
        public string OrganizationName { get; set; }

        /// <summary>
        /// Gets or sets the code of the organization.
        /// </summary>
        public string OrganizationIdentificationNumber { get; set; }

        /// <summary>
        /// Gets or sets the organization identification country code.
        /// </summary>
        public string OrganizationIdentificationCountryCode { get; set; }

        /// <summary>
        /// Gets or sets the phone number of the organization.
        /// </summary>
        [Phone]
        public string OrganizationPhoneNumber { get; set; }

        /// <summary>
        /// Determines if the welcome email should be sent
        /// </summary>
        public bool SendWelcomeEmail { get; set; }

        /// <summary>
        /// Determines the code of external provider user, who registers this account.
        /// </summary>
        public string ExternalProviderUserCode { get; set; }

        /// <summary>
        /// Additional data for tenant, organization, account and person records.
        /// </summary>
        public TenantCustomDataModel CustomData { get; set; }

        [Required]
        public string Captcha { get; set; }

        /// <summary>
        /// Trims the string values.
        /// </summary>
        public void TrimValues()
        {
            // Trimming keeps surrounding spaces from producing distinct user names, emails or
            // organization values. Null or empty fields are left untouched. Titles, phone numbers,
            // password, URLs and captcha are never trimmed here. Validation attributes check
            // whatever value is present when they run, so the order of trimming and validating
            // decides which value they see.
            if (!string.IsNullOrEmpty(this.Email)) this.Email = this.Email.Trim();
            if (!string.IsNullOrEmpty(this.Username)) this.Username = this.Username.Trim();
            if (!string.IsNullOrEmpty(this.Firstname)) this.Firstname = this.Firstname.Trim();
            if (!string.IsNullOrEmpty(this.Lastname)) this.Lastname = this.Lastname.Trim();
            if (!string.IsNullOrEmpty(this.Locale)) this.Locale = this.Locale.Trim();
            if (!string.IsNullOrEmpty(this.OrganizationName)) this.OrganizationName = this.OrganizationName.Trim();
            if (!string.IsNullOrEmpty(this.OrganizationIdentificationNumber)) this.OrganizationIdentificationNumber = this.OrganizationIdentificationNumber.Trim();
            if (!string.IsNullOrEmpty(this.OrganizationIdentificationCountryCode)) this.OrganizationIdentificationCountryCode = this.OrganizationIdentificationCountryCode.Trim();
        }
    }
}
