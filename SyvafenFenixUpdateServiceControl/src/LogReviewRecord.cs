/*
 * Describes one install batch for display: its date, batch type, highest message level and numeric
 * id, set only through the constructors. It also gives Czech texts for the level and type. One
 * constructor takes the date directly; the other derives it from the digits of the id.
 */
using System;

namespace Syvafen.Fenix.UpdateServiceControl
{
    public class LogReviewRecord
    {
        public DateTime InstallDateTime { get; private set; }
        public UpdateServiceControl.InstallBatchType BatchType { get; private set; }
        public LoggingSupport.LogMessageLevel MessageLevel { get; private set; }
        /// <summary>
        /// Main and Information both read as OK. A level outside the four named ones gives an empty
        /// string.
        /// </summary>
        public String MessageLevelInWords
        {
            get
            {
                switch (MessageLevel)
                {
                    case LoggingSupport.LogMessageLevel.Main:
                        return "OK";
                    case LoggingSupport.LogMessageLevel.Information:
                        return "OK";
                    case LoggingSupport.LogMessageLevel.Warning:
                        return "Obsahuje varování";
                    case LoggingSupport.LogMessageLevel.Error:
                        return "Obsahuje chyby";
                    default:
                        return string.Empty;
                }
            }
        }
        public decimal Id { get; private set; }

        /// <summary>
        /// LogReviewList.Sort needs this constructor, since it builds a blank instance to look up
        /// property descriptors.
        /// </summary>
        public LogReviewRecord()
        {

        }
        public LogReviewRecord(DateTime installDateTime, UpdateServiceControl.InstallBatchType batchType, LoggingSupport.LogMessageLevel messageLevel, decimal id)
        {
            InstallDateTime = installDateTime;
            BatchType = batchType;
            MessageLevel = messageLevel;
            Id = id;
        }

        public LogReviewRecord(UpdateServiceControl.InstallBatchType batchType, LoggingSupport.LogMessageLevel messageLevel, decimal id)
        {
            string strId = id.ToString();

            InstallDateTime = SetInstallDateTime(strId);
            BatchType = batchType;
            MessageLevel = messageLevel;
            Id = id;
        }

        /// <summary>
        /// Reads the digits of the id as four for the year, then two each for month, day, hour,
        /// minute and second, so at least 14 digits in that layout are needed.
        /// </summary>
        private DateTime SetInstallDateTime(string LogId)
        {
            try
            {
                string year = LogId.Substring(0, 4);
                string month = LogId.Substring(4, 2);
                string day = LogId.Substring(6, 2);

                string hour = LogId.Substring(8, 2);
                string minute = LogId.Substring(10, 2);
                string second = LogId.Substring(12, 2);

                int yearVal = int.Parse(year);
                int monVal = int.Parse(month);
                int dayVal = int.Parse(day);

                int hourVal = int.Parse(hour);
                int minVal = int.Parse(minute);
                int secVal = int.Parse(second);

                return new DateTime(yearVal, monVal, dayVal, hourVal, minVal, secVal);
            }
            catch
            {
                // A short id, non-digit text or an impossible date lands here, and the record
                // takes the current local time instead.
                return DateTime.Now;
            }
        }

        /// <summary>
        /// An unlisted batch type gives an empty string.
        /// </summary>
        public string BatchTypeInWords
        {
            get
            {
                switch (BatchType)
                {
                    case UpdateServiceControl.InstallBatchType.I:
                        return "Instalace nové verze";
                    case UpdateServiceControl.InstallBatchType.P:
                        return "Aktualizace - Patch";
                    case UpdateServiceControl.InstallBatchType.B:
                        return "Aktualizace - BIN";
                    case UpdateServiceControl.InstallBatchType.C:
                        return "Instalace nové verze - klient";
                    default:
                        return string.Empty;
                }
            }
        }

    } // end of class

} // end of namespace
