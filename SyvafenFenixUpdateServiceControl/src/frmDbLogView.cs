/*
 * Window that shows installation results in two tabs: a review grid of past runs, and a grid of
 * log entries for the run selected there. On load it builds the review list and configures both
 * grids, with the entry grid bound to a null list at first. Selecting the second tab loads a
 * LogDbList for the review grid's current row and rebinds, so each visit re-queries the database.
 * Header clicks toggle the sort direction and keep the sort glyph in step. The open button passes
 * the current entry to LogDbList.OpenLogFile.
 */
using System;
using System.ComponentModel;
using System.Data.OleDb;
using System.Drawing;
using System.Windows.Forms;

namespace Syvafen.Fenix.UpdateServiceControl {
	public partial class frmDbLogView : Form {

		#region Fields

		/// <summary>
		/// Passed to both lists; each opens its own connections with it.
		/// </summary>
		private string ConnectString;

		private LogReviewList logReviewList;
		/// <summary>
		/// Null until the second tab is first selected while review rows are present.
		/// </summary>
		private LogDbList logDbList;

		#endregion

		/// <summary>Constructor
		/// </summary>
		/// <param name="connectString"></param>
		public frmDbLogView(string connectString) {
			ConnectString = connectString;

			InitializeComponent();
		}

		#region UI events
		//----------

		private void frmResultLogView_Load(object sender, EventArgs e) {
			logReviewList = new LogReviewList(ConnectString);
			SetDesignToDgvReview();

			// Called here with logDbList still null so the columns exist before any data arrives;
			// tbcDbLogView_Selected calls it again after loading.
			SetDesignToDgvDbLogView();
		}

		//----------
		#endregion
		#region UI functions
		//----------

		/// <summary>Prepare datagridview dgvReview: LogReviewList binding, custom column titles, columns width 
		/// </summary>
		private void SetDesignToDgvReview() {
			this.Cursor = Cursors.WaitCursor;

			//binding
			dgvReview.AutoGenerateColumns = false;

			// AutoGenerateColumns is off, so only the columns added below appear, each bound by
			// property name.
			dgvReview.DataSource = logReviewList;

			dgvReview.Columns.Clear();
			UiTools.AddDgvClmnTextBox(ref dgvReview, "Datum a čas", nameof(LogReviewRecord.InstallDateTime), 150, DataGridViewContentAlignment.MiddleLeft, true);
			UiTools.AddDgvClmnTextBox(ref dgvReview, "Typ instalace", nameof(LogReviewRecord.BatchTypeInWords), 160, DataGridViewContentAlignment.MiddleLeft, true);
			UiTools.AddDgvClmnTextBox(ref dgvReview, "Stav, výsledek", nameof(LogReviewRecord.MessageLevelInWords), 300, DataGridViewContentAlignment.MiddleLeft, true);
			UiTools.AddDgvClmnTextBox(ref dgvReview, "Id", nameof(LogReviewRecord.Id), 30, DataGridViewContentAlignment.MiddleLeft, false);
			dgvReview.RowHeadersWidth = 30;

			var defaultFont = dgvReview.DefaultCellStyle.Font;
			var newFont = new Font("Tahoma", 9, FontStyle.Bold);
			foreach (DataGridViewColumn column in dgvReview.Columns) {
				column.HeaderCell.Style.Font = newFont;
			}
			
			// Only the arrow is set; no sort is applied here. Because the glyph is Descending, the
			// first click on this column sorts ascending.
			dgvReview.Columns[0].HeaderCell.SortGlyphDirection = SortOrder.Descending;	//first column is by default sorted

			this.Cursor = Cursors.Default;
		}

		/// <summary>Prepare datagridview dgvDbLogView: LogDbList binding, custom column titles, columns width 
		/// </summary>
		private void SetDesignToDgvDbLogView() {
			this.Cursor = Cursors.WaitCursor;

			//binding
			dgvDbLogView.AutoGenerateColumns = false;

			// Columns are cleared and re-added on every call, so a rebind from
			// tbcDbLogView_Selected does not duplicate them.
			dgvDbLogView.DataSource = logDbList;

			dgvDbLogView.Columns.Clear();
			UiTools.AddDgvClmnTextBox(ref dgvDbLogView, "Modul", nameof(LogDbRecord.ProcessTypeInWords), 160, DataGridViewContentAlignment.MiddleLeft, true);
			UiTools.AddDgvClmnTextBox(ref dgvDbLogView, "\u00A0\u00A0Č.", nameof(LogDbRecord.N), 53, DataGridViewContentAlignment.MiddleCenter, true);
			UiTools.AddDgvClmnTextBox(ref dgvDbLogView, "Typ záznamu", nameof(LogDbRecord.MessageLevelInWords), 555, DataGridViewContentAlignment.MiddleLeft, true);
			dgvDbLogView.RowHeadersWidth = 30;

			var defaultFont = dgvDbLogView.DefaultCellStyle.Font;
			var newFont = new Font("Tahoma", 9, FontStyle.Bold);
			foreach (DataGridViewColumn column in dgvDbLogView.Columns) {
				column.HeaderCell.Style.Font = newFont;
			}

			// As in the review grid, this glyph only drives the toggle in
			// dgvDbLogView_ColumnHeaderMouseClick.
			dgvDbLogView.Columns[0].HeaderCell.SortGlyphDirection = SortOrder.Descending;	//first column is by default sorted

			this.Cursor = Cursors.Default;
		}

		//----------
		#endregion
		#region dgvDbLogView events
		//----------

		private void frmDbLogView_Paint(object sender, PaintEventArgs e) {
			// Runs on each form repaint; index 2 is the third column added in
			// SetDesignToDgvDbLogView.
			UiTools.AutoSizeDgvTextColumn(ref dgvDbLogView, 2);	//log text column width is adjusted to available space
		}

		private void dgvReview_Paint(object sender, PaintEventArgs e) {
			UiTools.AutoSizeDgvTextColumn(ref dgvReview, 2);	//log text column width is adjusted to available space
		}


		private void dgvReview_ColumnHeaderMouseClick(object sender, DataGridViewCellMouseEventArgs e) {
			var oldSortPosition = SortOrder.None;
			// The clicked column's current glyph is read before every glyph is cleared, so
			// afterwards only the clicked column shows an arrow.
			foreach (DataGridViewColumn col in dgvReview.Columns) {
				if (col.Index == e.ColumnIndex) {
					oldSortPosition = col.HeaderCell.SortGlyphDirection;
				}
				col.HeaderCell.SortGlyphDirection = SortOrder.None;
			}

			var newColumn = dgvReview.Columns[e.ColumnIndex];

			var list = (IBindingList)dgvReview.DataSource;
			var sortBy = dgvReview.Columns[e.ColumnIndex].DataPropertyName;
			var sortProperty = TypeDescriptor.GetProperties(new LogReviewRecord()).Find(sortBy, true);

			ListSortDirection newDirection = ListSortDirection.Ascending;
			var newPosition = SortOrder.Ascending;
			// Toggle rule: None or Descending becomes Ascending, and Ascending becomes Descending;
			// for example, a first click on an unsorted column sorts ascending and a second click
			// sorts descending.
			if (oldSortPosition == SortOrder.None || oldSortPosition == SortOrder.Descending) {
				newDirection = ListSortDirection.Ascending;
				newPosition = SortOrder.Ascending;
			} else {
				newDirection = ListSortDirection.Descending;
				newPosition = SortOrder.Descending;
			}

			// The cast above requires the data source to implement IBindingList and throws
			// otherwise.
			list.ApplySort(sortProperty, newDirection);

			dgvReview.Columns[e.ColumnIndex].HeaderCell.SortGlyphDirection = newPosition;
		}

		private void dgvDbLogView_ColumnHeaderMouseClick(object sender, DataGridViewCellMouseEventArgs e) {
			// Column 1 is the N column.
			if (e.ColumnIndex == 1) {
				return;	// column without sorting
			}
			if (dgvDbLogView.DataSource == null) {
				return;	// no list bound yet
			}

			var oldSortPosition = SortOrder.None;
			foreach (DataGridViewColumn col in dgvDbLogView.Columns) {
				if (col.Index == e.ColumnIndex) {
					oldSortPosition = col.HeaderCell.SortGlyphDirection;
				}
				col.HeaderCell.SortGlyphDirection = SortOrder.None;
			}
			
			var newColumn = dgvDbLogView.Columns[e.ColumnIndex];

			var list = (IBindingList)dgvDbLogView.DataSource;
			var sortBy = dgvDbLogView.Columns[e.ColumnIndex].DataPropertyName;
			// The sort property is looked up on a blank LogDbRecord by the column's
			// DataPropertyName, which here is a display property such as ProcessTypeInWords.
			var sortProperty = TypeDescriptor.GetProperties(new LogDbRecord()).Find(sortBy, true);

			ListSortDirection newDirection = ListSortDirection.Ascending;
			var newPosition = SortOrder.Ascending;
			if (oldSortPosition == SortOrder.None || oldSortPosition == SortOrder.Descending) {
				newDirection = ListSortDirection.Ascending;
				newPosition = SortOrder.Ascending;
			} else {
				newDirection = ListSortDirection.Descending;
				newPosition = SortOrder.Descending;
			}

			list.ApplySort(sortProperty, newDirection);

			dgvDbLogView.Columns[e.ColumnIndex].HeaderCell.SortGlyphDirection = newPosition;
		}

		private void btnOpenFile_Click(object sender, EventArgs e) {
			// Requires a selected row; any row in this grid came from logDbList, so the field is
			// set.
			if (dgvDbLogView.Rows.Count > 0 && dgvDbLogView.CurrentRow != null) {
				var actualRecord = (LogDbRecord)dgvDbLogView.CurrentRow.DataBoundItem;
				logDbList.OpenLogFile(actualRecord);
			}
		}
		
		//----------
		#endregion

		private void tbcDbLogView_Selected(object sender, TabControlEventArgs e) {
			var tabPageIndex = e.TabPageIndex;

			// Index 1 is the files tab; with no review rows, the previously loaded entry list
			// stays bound.
			if (e.TabPageIndex == 1 && logReviewList.Count > 0) {
				LogReviewRecord actualRecord = (LogReviewRecord)dgvReview.CurrentRow.DataBoundItem;
				// Uses the review grid's current row, so the entries shown follow whichever review
				// row was selected when the tab was opened.
				logDbList = new LogDbList(ConnectString, actualRecord.Id);
				SetDesignToDgvDbLogView();
			}
		}

	}

}
