/*
 * Holds the key of one usv_log_instal row as loaded by LogDbList, and exposes the display
 * properties that the log grid binds to by name. ProcessType and ModuleCode map both ways to the
 * module codes LogDbList reads, so ModuleCode can be sent back as a parameter in the content
 * query.
 */
namespace Syvafen.Fenix.UpdateServiceControl {
	public class LogDbRecord {
		
		#region Fields

		private LoggingSupport.LogMessageLevel messageLevel;
		
		private LogProcessType processType;

		#endregion
		#region Properties

		/// <summary>
		/// LogId porovnává se s user_review.id
		/// </summary>
		public decimal LogId { get; private set; }
		
		public int N { get; private set; }
		
		public LoggingSupport.LogMessageLevel MessageLevel { get => messageLevel; set => messageLevel = value; }
		
		/// <summary>
		/// Display label for the grid column; any level without a case, including Unknown, shows as
		/// empty.
		/// </summary>
		public string MessageLevelInWords {
			get {
				switch (messageLevel) {
					case LoggingSupport.LogMessageLevel.Main: return "Přehled";
					case LoggingSupport.LogMessageLevel.Information: return "Informace";
					case LoggingSupport.LogMessageLevel.Warning: return "Varování";
					case LoggingSupport.LogMessageLevel.Error: return "Chyba";
					default: return string.Empty;
				}
			}
		}

		public LogProcessType ProcessType { get => processType; set => processType = value; }

		public string ProcessTypeInWords {
			get {
				switch (ProcessType) {
					case LogProcessType.BackupDB: return "Záloha DB";
					case LogProcessType.Install: return "Instalace";
					case LogProcessType.UpgradeDB: return "Upgrade DB";
					default: return string.Empty;
				}
			}
		}

		/// <summary>
		/// HFU - Instalace
		/// BDB - Záloha DB
		/// UPD - Upgrade DB
		/// </summary>
		public string ModuleCode {
			// Inverse of the code mapping in the LogDbList constructor; Unknown gives an empty
			// string.
			get {
				switch (ProcessType) {
					case LogProcessType.BackupDB: return "BDB";
					case LogProcessType.Install: return "HFU";
					case LogProcessType.UpgradeDB: return "UPD";
					default: return string.Empty;
				}
			}
		}

		#endregion
		#region Enums

		public enum LogProcessType {
			Unknown = 0,
			BackupDB = 1,
			Install	= 2,
			UpgradeDB = 3
		}

		#endregion
		#region Constructors

		/// <summary>
		/// Used by the sort code, which reads property descriptors from a blank instance.
		/// </summary>
		public LogDbRecord() {
		}

		public LogDbRecord(decimal logId, LoggingSupport.LogMessageLevel level, LogProcessType type, int n) {
			LogId = logId;
			messageLevel = level;
			processType = type;
			N = n;
		}

		#endregion

	}

}
