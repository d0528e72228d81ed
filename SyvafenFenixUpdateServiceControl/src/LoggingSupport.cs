namespace Syvafen.Fenix.UpdateServiceControl {
	
	/// <summary>Support fol logging to txt file and next to database
	/// </summary>
	public class LoggingSupport {

		#region Enums

		/// <summary> Type of log message
		/// </summary>
		public enum LogMessageLevel {

			/// <summary>
			/// only for binding
			/// </summary>
			Unknown = -1,

			/// <summary>
			/// modul main message, also inclues ONLY error message, which ends up the batch INSTALL, UPGRADE
			/// </summary>
			Main = 0,
			
			/// <summary>
			/// user must know, action is fine
			/// </summary>
			Information = 1,
			
			/// <summary>
			/// user must look at, action continue
			/// </summary>
			Warning = 2,
			
			/// <summary>
			/// user must do for smooth run of next action I->U->S
			/// </summary>
			Error = 3
		}

		#endregion
	}

}
