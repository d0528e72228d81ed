namespace Syvafen.Fenix.UpdateServiceControl
{
    using System.Windows.Forms;

    /// <summary>
    /// Builds the text columns of the log grids.
    /// </summary>
    internal static class UiTools
    {
        public static void AddDgvClmnTextBox(ref DataGridView dgv, string headerText, string dataPropertyName, int width, DataGridViewContentAlignment alignment, bool visible)
        {
            var column = new DataGridViewTextBoxColumn
            {
                HeaderText = headerText,
                DataPropertyName = dataPropertyName,
                Name = dataPropertyName,
                Width = width,
                Visible = visible,
                SortMode = DataGridViewColumnSortMode.Programmatic,
            };
            column.DefaultCellStyle.Alignment = alignment;
            dgv.Columns.Add(column);
        }

        /// <summary>
        /// The column takes the width the other visible columns leave free.
        /// </summary>
        public static void AutoSizeDgvTextColumn(ref DataGridView dgv, int columnIndex)
        {
            dgv.Columns[columnIndex].AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
        }
    }
}
