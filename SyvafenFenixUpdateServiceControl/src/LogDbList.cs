/*
 * Loads the entries of one installation log from the usv_log_instal table into a bindable,
 * sortable list, and writes a chosen entry's text to a temporary file for viewing. The constructor
 * fills the list with lightweight LogDbRecord keys (id, module, level, number) but not the message
 * text. OpenLogFile later uses those same keys to fetch message_content on demand through
 * ReadActualContentLog. The connection string is kept in a field because that later query opens
 * its own connection. The sorting overrides let a bound DataGridView call ApplySort, which
 * reorders the inner list in place.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data.OleDb;
using System.IO;
using System.Windows.Forms;

namespace Syvafen.Fenix.UpdateServiceControl {

	public class LogDbList : BindingList<LogDbRecord> {

		#region Fields

		/// <summary>
		/// Kept for ReadActualContentLog; when it is empty the constructor leaves the list empty
		/// without touching the database.
		/// </summary>
		string ConnectString = string.Empty;

		string mainReviewLogFileName = string.Empty;

		//---
		bool sorted;
		/// <summary>
		/// Sort state reported back to binding clients through SortDirectionCore, SortPropertyCore
		/// and IsSortedCore; it is set by ApplySortCore.
		/// </summary>
		ListSortDirection sortDirection;
		PropertyDescriptor sortProperty;

		#endregion

		/// <summary>Reads content of specified log.
		/// </summary>
		/// <param name="connectString">OleDB connection string</param>
		/// <param name="logID">usv_log_instal.id or user_review.id</param>
		public LogDbList(string connectString, decimal logID) {
			this.ConnectString = connectString;
			// An empty connection string yields an empty list; a null one passes this check and
			// reaches the OleDbConnection constructor.
			if (ConnectString == string.Empty) {
				return;
			}

			using (OleDbConnection connectionUSV = new OleDbConnection(ConnectString)) {
				// Open sits outside the try below, so a connection failure propagates out of the
				// constructor instead of showing the message box.
				connectionUSV.Open();
				
				string querryLogs = "SELECT n, module_code, message_level FROM usv_log_instal WHERE id = ?";
				using (OleDbCommand cmdLogs = new OleDbCommand(querryLogs, connectionUSV)) {
					try {
						cmdLogs.Parameters.Add(new OleDbParameter("id", OleDbType.Decimal)).Value = logID;

						using (OleDbDataReader reader = cmdLogs.ExecuteReader()) {
							while (reader.Read()) {
								//IMPORTANT: module_code, message_level, n are in the PK of usv_log_instal
								int n = (int)Convert.ChangeType(reader.GetValue(0), typeof(int));

								LogDbRecord.LogProcessType processType;
								// Codes are upper-cased before matching, so "hfu" and "HFU" both
								// map to Install; any other code becomes Unknown, whose ModuleCode
								// is an empty string.
								string moduleCode = reader.GetString(1).ToUpper();
								switch (moduleCode) {
									case "BDB":
										processType = LogDbRecord.LogProcessType.BackupDB;
										break;
									case "HFU":
										processType = LogDbRecord.LogProcessType.Install;
										break;
									case "UPD":
										processType = LogDbRecord.LogProcessType.UpgradeDB;
										break;
									default:
										processType = LogDbRecord.LogProcessType.Unknown;
										break;
								}

								// Any integer is accepted into the enum; a value that has no case
								// in MessageLevelInWords still loads but shows an empty label.
								LoggingSupport.LogMessageLevel level = (LoggingSupport.LogMessageLevel)Convert.ChangeType(reader.GetValue(2), typeof(int));

								LogDbRecord logDbRecord = new LogDbRecord(logID, level, processType, n);
								this.Add(logDbRecord);
							}
						}
					} catch (Exception ex) {
						// Rows added before the failure stay in the list, so the grid can show a
						// partial log.
						MessageBox.Show("Nastala chyba při načítání dat:\r\n" + ex.Message, "Chyba!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
					}
				}
				
				connectionUSV.Close();
			}
		}

		#region Sorting Methods

		public void Sort(string PropertyName, bool Descending = false) {
			// The property lookup ignores case, so "n" finds N; an unknown name does nothing and
			// leaves the sort state unchanged. Reading descriptors from a blank record needs the
			// parameterless LogDbRecord constructor.
			PropertyDescriptor prop = TypeDescriptor.GetProperties(new LogDbRecord()).Find(PropertyName, true);
			if (prop != null) {
				ListSortDirection direction;
				if (Descending) {
					direction = ListSortDirection.Descending;
				} else {
					direction = ListSortDirection.Ascending;
				}
				ApplySortCore(prop, direction);
			}
		}

		protected override void ApplySortCore(PropertyDescriptor prop, ListSortDirection direction) {

			// A BindingList built with its parameterless constructor wraps a List<T>, so this cast
			// normally succeeds and the sort reorders the very list the grid is bound to.
			var items = this.Items as List<LogDbRecord>;
			if (items != null) {
				sortDirection = direction;	//--
				sortProperty = prop;	//--

				var pc = new PropertyComparer<LogDbRecord>(prop, direction);
				items.Sort(pc);
				sorted = true;
			} else {
				sorted = false;
			}

			// Reset is raised in both branches, so bound controls re-read all rows in their new
			// order.
			this.OnListChanged(new ListChangedEventArgs(ListChangedType.Reset, -1));
		}

		protected override bool SupportsSortingCore {
			get { return true; }
		}

		protected override bool IsSortedCore {
			get { return sorted; }
		}

		/// <summary>
		/// Only the flag is cleared; the items keep their current order.
		/// </summary>
		protected override void RemoveSortCore() {
			sorted = false;
		}

		protected override ListSortDirection SortDirectionCore {
			get { return sortDirection; }
		}

		protected override PropertyDescriptor SortPropertyCore {
			get { return sortProperty; }
		}

		#endregion

		#region Finding

		protected override bool SupportsSearchingCore {
			get { return true; }
		}

		protected override int FindCore(PropertyDescriptor prop, object key) {
			return -1;
		}

		public int Find(string propertyName, object key) {
			return -1;
		}

		#endregion

		public void OpenLogFile(LogDbRecord actualRecord) {
			//read data
			string logContent = ReadActualContentLog(actualRecord);
			if (logContent == string.Empty) {
				MessageBox.Show("Záznam je prázdný!", "Chyba!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				return;
			}
			
			//create temp file
			try {
				//log file name
				string tempDir = SystemSupport.GetTempDir() + "\\" + actualRecord.LogId.ToString();
				if (!Directory.Exists(tempDir)) {
					Directory.CreateDirectory(tempDir);
				}
				
				// Worked example: LogId 12, module HFU, Warning, N 3 gives "12_HFU_V_003.log"; a
				// Main entry gives "12_HFU.log"; an Information entry with N 0 gives
				// "12_HFU_I_.log".
				string fileName = actualRecord.LogId.ToString() + "_" + actualRecord.ModuleCode;
				switch (actualRecord.MessageLevel) {
					case LoggingSupport.LogMessageLevel.Information:
						fileName += "_I_";
						break;
					case LoggingSupport.LogMessageLevel.Warning:
						fileName += "_V_";
						break;
					case LoggingSupport.LogMessageLevel.Error:
						fileName += "_E_";
						break;
					case LoggingSupport.LogMessageLevel.Main:
						//nothing
						break;
				}
				if (actualRecord.MessageLevel != LoggingSupport.LogMessageLevel.Main && actualRecord.N > 0) {
					fileName += actualRecord.N.ToString("000");
				}
				fileName += ".log";
				fileName = tempDir + "\\" + fileName;
				// The name depends only on the record's keys, so opening the same entry again
				// replaces the earlier copy with freshly read content.
				if (File.Exists(fileName)) {
					File.Delete(fileName);
				}

				//write to temp file
				File.WriteAllText(fileName, logContent);

				//open log in editor
				System.Diagnostics.Process.Start(fileName);
			} catch (Exception e) {
				MessageBox.Show("Nastala chyba při zobrazování souboru logu:\r\n" + e.Message, "Chyba!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			}
		}

		/// <summary>Načte obsah aktuálního záznamu
		/// </summary>
		/// <param name="actualRecord"></param>
		/// <returns></returns>
		private string ReadActualContentLog(LogDbRecord actualRecord) {
			// Returned unchanged when no row matches or the query fails.
			string actualContent = string.Empty;

			using (OleDbConnection connection = new OleDbConnection(ConnectString)) {
				connection.Open();

				string Commands = "SELECT message_content FROM usv_log_instal WHERE id = ? AND module_code = ? AND message_level = ? AND n = ?";
				using (OleDbCommand command = new OleDbCommand(Commands, connection)) {
					try {
						//Ms Access OLE provider works the way that when there is more than one parameter in a query,
						//it requires them to be in the same order as declared in queriy.
						//Either they has not specific names, they must have name && value.
						//So parameter names: "id", "module_code" and "message_level" are not the issue.
						//Only requirement is, that values will have correct data types valid for Ms Access!!!								
						command.Parameters.Add(new OleDbParameter("id", OleDbType.Decimal)).Value = actualRecord.LogId;
						command.Parameters.Add(new OleDbParameter("module_code", OleDbType.Char)).Value = actualRecord.ModuleCode;
						// The casts to short match the SmallInt parameter types; ModuleCode is
						// recomputed from ProcessType rather than taken from the row read in the
						// constructor.
						command.Parameters.Add(new OleDbParameter("message_level", OleDbType.SmallInt)).Value = (short)actualRecord.MessageLevel;
						command.Parameters.Add(new OleDbParameter("n", OleDbType.SmallInt)).Value = (short)actualRecord.N;

						using (OleDbDataReader reader = command.ExecuteReader()) {
							while (reader.Read()) {
								// The loop keeps the last matching row's text should more than one
								// row match.
								actualContent = reader.GetString(0);
							}
						}
					} catch (Exception ex) {
						MessageBox.Show("Nastala chyba při načítání dat:\r\n" + ex.Message, "Chyba!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
					}
				}

				connection.Close();
			}

			return actualContent;
		}

	}
	
}
