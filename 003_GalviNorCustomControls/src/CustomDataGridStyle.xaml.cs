/*
 * Code-behind for the resource dictionary that CustomDataGrid merges into its resources. The
 * dictionary keeps a reference to the grid it was created for. Its double-click handler finds the
 * TextBox under the pointer, restores that box's text and selects all of it.
 */
#pragma warning disable
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Windows;
using System.Windows.Controls;

namespace GalviNor.CustomControls
{
   [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class CustomDataGridStyle : ResourceDictionary
    {
        /// <summary>
        /// Set only by the ref constructor; the parameterless constructor leaves it null.
        /// </summary>
        CustomDataGrid _DataGrid;
        public CustomDataGridStyle()
        {

            // This call is required by the designer.
            InitializeComponent();

        }
        public CustomDataGridStyle(ref CustomDataGrid datagrid)
        {
            InitializeComponent();
            _DataGrid = datagrid;
        }

        /// <summary>
        /// The TextBox is found by walking visual parents up from the original source. If there is
        /// no TextBox, the handler only marks the event handled.
        /// </summary>
        private void HandleCellDoubleClick(object sender, RoutedEventArgs e)
        {
            DependencyObject depObj = (DependencyObject)e.OriginalSource;

            while (depObj is not null && !(depObj is TextBox))
                depObj = System.Windows.Media.VisualTreeHelper.GetParent(depObj);

            TextBox textBox = depObj as TextBox;

            if (textBox is not null)
            {
                string previousValue = textBox.Text;
                var datarow = sender as DataGridRow;
                // Counts realized rows until the sender is found, so it ends as the sender's index
                // or, if the sender is absent, the row count.
                int row = 0;
                if (datarow is not null)
                {
                    var allDataGridsRows = _DataGrid.GetDataGridRows();

                    if (allDataGridsRows is not null)
                    {
                        foreach (DataGridRow datarowSelected in allDataGridsRows)
                        {
                            if (datarowSelected.Equals(datarow))
                                break;

                            row += 1;
                        }
                    }
                    foreach (DataGridColumn column in _DataGrid.Columns)
                    {
                        if (column.Visibility == Visibility.Visible)
                        {
                            if (column.GetCellContent(datarow) is TextBlock)
                            {
                                TextBlock txtBlk = (TextBlock)column.GetCellContent(datarow);
                                string inputValue = txtBlk.Text;
                            }
                            else if (column.GetCellContent(datarow) is TextBox)
                            {
                                TextBox txtBox = (TextBox)column.GetCellContent(datarow);
                                string inputValue = txtBox.Text;
                            }
                        }
                    }
                }

                // Writing back the captured text and calling SelectAll makes a double-click select
                // the whole value rather than one word.
                textBox.Text = previousValue;
                textBox.SelectAll();
            }

            // The event is marked handled even when no TextBox was found, so it does not route any
            // further.
            e.Handled = true;
        }
    }
}
