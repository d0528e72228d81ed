/*
 * Gives a grid one summary row per install batch from the usv_log_instal table, loaded once in the
 * constructor through OleDb. Sorting by property name goes from Sort to ApplySortCore, which
 * orders the underlying List with PropertyComparer and raises a Reset event so bound controls
 * redraw. The sort fields record the last applied sort for the binding infrastructure.
 */
using System.Data.OleDb;
namespace Syvafen.Fenix.UpdateServiceControl
{
    using System.Collections.Generic;
    using System.ComponentModel;
    using System;
    using System.Windows.Forms;

    public class LogReviewList : BindingList<LogReviewRecord>
    {
        private bool sorted;
        private ListSortDirection sortDirection;
        private PropertyDescriptor sortProperty;

        public void Sort(String PropertyName, Boolean Descending = false)
        {
            // The property is looked up case-insensitively on a throwaway LogReviewRecord. An
            // unknown name leaves the list unchanged and raises no event.
            PropertyDescriptor pPropertyDescriptor = TypeDescriptor.GetProperties(new LogReviewRecord()).Find(PropertyName, true);
            if (pPropertyDescriptor != null)
            {
                ListSortDirection pListSortDirection;
                if (Descending) { pListSortDirection = ListSortDirection.Descending; } else { pListSortDirection = ListSortDirection.Ascending; }
                ApplySortCore(pPropertyDescriptor, pListSortDirection);
            }
        }

        protected override void ApplySortCore(PropertyDescriptor prop, ListSortDirection direction)
        {
            // A BindingList built with its parameterless constructor keeps its items in a List, so
            // the cast succeeds and the stored items are reordered in place.
            List<LogReviewRecord> items = this.Items as List<LogReviewRecord>;

            if (items != null)
            {
                this.sortDirection = direction;
                this.sortProperty = prop;

                PropertyComparer<LogReviewRecord> pc = new PropertyComparer<LogReviewRecord>(prop, direction);
                items.Sort(pc);

                this.sorted = true;
            }
            else
            {
                this.sorted = false;
            }

            // A Reset with index -1 tells bound controls to reload every row. It is raised even
            // when the list could not be sorted.
            this.OnListChanged(new ListChangedEventArgs(ListChangedType.Reset, -1));
        }

        protected override bool SupportsSortingCore
        {
            get { return true; }
        }
        protected override bool IsSortedCore
        {
            get { return sorted; }
        }
        protected override void RemoveSortCore()
        {
            // Only clears the flag; the current order is kept, not restored.
            this.sorted = false;
        }
        protected override ListSortDirection SortDirectionCore
        {
            get { return this.sortDirection; }
        }
        protected override PropertyDescriptor SortPropertyCore
        {
            get { return this.sortProperty; }
        }

        protected override bool SupportsSearchingCore
        {
            get { return true; }
        }
        protected override int FindCore(PropertyDescriptor prop, object key)
        {
            return -1;
        }
        public int Find(String propertyName, object key)
        {
            return -1;
        }

        #region LogReviewList
        private string ConnectString = string.Empty;

        /// <summary>
        /// An empty connection string gives an empty list without touching the database. Opening
        /// the connection sits outside the try, so a failure there reaches the caller. Errors while
        /// reading are shown in a message box, and the rows added so far stay in the list.
        /// </summary>
        public LogReviewList(string connectString)
        {
            ConnectString = connectString;
            if (ConnectString == string.Empty)
            {
                return;
            }
            using (OleDbConnection dc = new OleDbConnection(this.ConnectString))
            {
                dc.Open();
                // Each batch is grouped by date, type and id and keeps its highest message level,
                // with level 0 counted as 1. A batch with levels 0, 0 and 2 yields 2; one with
                // only 0 yields 1. Rows come newest first, then by that level ascending.
                const string sqlSelect = @"SELECT install_date, type, MAX(CASE message_level WHEN 0 THEN 1 ELSE message_level END) AS msg_level, id FROM usv_log_instal GROUP BY install_date, type, id ORDER BY 1 DESC, 3 ASC";

                using (OleDbCommand dbCmd = new OleDbCommand(sqlSelect, dc))
                {
                    try
                    {
                        using (OleDbDataReader rdr = dbCmd.ExecuteReader())
                        {
                            while (rdr.Read())
                            {
                                // A null date fails this cast and ends loading through the catch
                                // below.
                                DateTime datumInstalace = (DateTime)rdr.GetValue(0);

                                // The code is upper-cased so lower-case letters match. Any code
                                // other than I, B or C is stored as P.
                                string typInstalacniHromadky = ((string)rdr.GetString(1)).ToUpper();
                                UpdateServiceControl.InstallBatchType instalacniHromadkaTyp;
                                switch (typInstalacniHromadky)
                                {
                                    case "I":
                                        instalacniHromadkaTyp = UpdateServiceControl.InstallBatchType.I;
                                        break;
                                    case "B":
                                        instalacniHromadkaTyp = UpdateServiceControl.InstallBatchType.B;
                                        break;
                                    case "C":
                                        instalacniHromadkaTyp = UpdateServiceControl.InstallBatchType.C;
                                        break;
                                    case "P":
                                        instalacniHromadkaTyp = UpdateServiceControl.InstallBatchType.P;
                                        break;
                                    default:
                                        instalacniHromadkaTyp = UpdateServiceControl.InstallBatchType.P;
                                        break;
                                }
                                // The level is converted to int and cast to the enum, so a level
                                // with no matching enum member keeps its number.
                                LoggingSupport.LogMessageLevel InstalacniHromadkaUroven = ((LoggingSupport.LogMessageLevel)Convert.ChangeType(rdr.GetValue(2), typeof(int)));
                                /* pokud je (message_level) = 0 - Main - tak vraci 0 ??? a pokud je (CASE message_level WHEN 0 THEN 1 ELSE message_level) - potom vraci 1 (Informatiob)
                                 */
                                decimal InstalacniHromadkaId = rdr.GetDecimal(3);


                                LogReviewRecord logReviewRow = new LogReviewRecord(datumInstalace, instalacniHromadkaTyp, InstalacniHromadkaUroven, InstalacniHromadkaId);

                                this.Add(logReviewRow);
                            }
                        }
                    }
                    catch (Exception ex)
                    {
                        MessageBox.Show("Nastala chyba při načítání dat:\r\n" + ex.Message, "Chyba!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    }
                }
                dc.Close();
            }

        }

        #endregion LogReviewList

    }
}
