namespace ALTEVO.SubjectManager.Contracts.Enums
{
    /// <summary>
    /// IDs must stay the same as the data layer enum of the same name.
    /// </summary>
    public enum SystemAddressType
    {
        /// <summary>
        /// Registered / Createed new <see langword="enum"/> value seperatly as new 
        /// <see langword="enum"/> in sep. file named: <see langword="ALTEVO.SubjectManager.Contracts.Enums"/> <br/> 
        /// <strong>IMPORTANT:: WE HAVE TO ADJUST IN MIGRATION ( see ALTEVO.SubjectManager.Data )</strong>
        /// <see langword="see"/> migration <see cref="Data.Entities.Enums.SystemAddressType"/> too. Keep same IDs
        /// </summary>
        Main = 1
    }
}
