/*
 * Extends the WPF DataGrid with XAML-settable options, a per-instance style dictionary, and a
 * clipboard export of what the grid shows. When a cell enters edit, a "---" placeholder is
 * cleared. Sorting is skipped when there are fewer than two items. CopyToClipBoard builds
 * tab-separated text from the visible columns. For the header line it uses
 * GetColumnNameFromColumn; for each data line it reads the rows returned by GetDataGridRows. Both
 * paths read text from the generated visual tree through GetVisualChildCollection, not from the
 * bound data.
 */
#pragma warning disable
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Media;

namespace GalviNor.CustomControls
{
    public class CustomDataGrid : DataGrid
    {
        public CustomDataGrid()
        {
            {
                // The dictionary is built with this grid so its handlers can call GetDataGridRows
                // and read Columns; a new dictionary is merged for every grid instance.
                var withBlock = Resources.MergedDictionaries;
                CustomDataGrid argdatagrid = this;
                withBlock.Add(new CustomDataGridStyle(ref argdatagrid));
            }
        }
        // Settings the screens' XAML gives the grid. AreColumnsResizable (also spelled
        // AreColumnsResizeable) is CanUserResizeColumns; the others are held for the screens that
        // set them.
        public static readonly DependencyProperty AreColumnsResizableProperty = DependencyProperty.Register("AreColumnsResizable", typeof(bool), typeof(CustomDataGrid), new PropertyMetadata(true, (d, e) => ((DataGrid)d).CanUserResizeColumns = (bool)e.NewValue));
        public static readonly DependencyProperty ShowAlternatingRowBackgroundProperty = DependencyProperty.Register("ShowAlternatingRowBackground", typeof(bool), typeof(CustomDataGrid), new PropertyMetadata(false));
        public static readonly DependencyProperty ShowRowHeaderNumberProperty = DependencyProperty.Register("ShowRowHeaderNumber", typeof(bool), typeof(CustomDataGrid), new PropertyMetadata(false));
        public static readonly DependencyProperty TextAlignmentProperty = DependencyProperty.Register("TextAlignment", typeof(TextAlignment), typeof(CustomDataGrid), new PropertyMetadata(TextAlignment.Left));
        public static readonly DependencyProperty DecimalSeparationProperty = DependencyProperty.Register("DecimalSeparation", typeof(string), typeof(CustomDataGrid), new PropertyMetadata(null));
        public static readonly DependencyProperty ModifierKeyInputToCommitProperty = DependencyProperty.Register("ModifierKeyInputToCommit", typeof(System.Windows.Input.Key), typeof(CustomDataGrid), new PropertyMetadata(System.Windows.Input.Key.None));

        public bool AreColumnsResizable
        {
            get { return (bool)GetValue(AreColumnsResizableProperty); }
            set { SetValue(AreColumnsResizableProperty, value); }
        }

        /// <summary>
        /// Forwards to AreColumnsResizable, so both spellings share one stored value and run the
        /// same callback that sets CanUserResizeColumns.
        /// </summary>
        public bool AreColumnsResizeable
        {
            get { return AreColumnsResizable; }
            set { AreColumnsResizable = value; }
        }

        public bool ShowAlternatingRowBackground
        {
            get { return (bool)GetValue(ShowAlternatingRowBackgroundProperty); }
            set { SetValue(ShowAlternatingRowBackgroundProperty, value); }
        }

        public bool ShowRowHeaderNumber
        {
            get { return (bool)GetValue(ShowRowHeaderNumberProperty); }
            set { SetValue(ShowRowHeaderNumberProperty, value); }
        }

        public TextAlignment TextAlignment
        {
            get { return (TextAlignment)GetValue(TextAlignmentProperty); }
            set { SetValue(TextAlignmentProperty, value); }
        }

        public string DecimalSeparation
        {
            get { return (string)GetValue(DecimalSeparationProperty); }
            set { SetValue(DecimalSeparationProperty, value); }
        }

        public System.Windows.Input.Key ModifierKeyInputToCommit
        {
            get { return (System.Windows.Input.Key)GetValue(ModifierKeyInputToCommitProperty); }
            set { SetValue(ModifierKeyInputToCommitProperty, value); }
        }

        /// <summary>
        /// The default template is looked up under the CustomDataGrid type key instead of the
        /// DataGrid key.
        /// </summary>
        static CustomDataGrid()
        {
            FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(CustomDataGrid), new FrameworkPropertyMetadata(typeof(CustomDataGrid)));
        }

        /// <summary>
        /// Runs after the base has created the editing element. Only a TextBox whose text is
        /// exactly "---" (case-sensitive comparison) is emptied; any other text or editor is left
        /// alone.
        /// </summary>
        protected override void OnPreparingCellForEdit(DataGridPreparingCellForEditEventArgs e)
        {
            base.OnPreparingCellForEdit(e);
            var textbox = e.EditingElement as TextBox;
            if (textbox != null && Operators.CompareString(textbox.Text, "---", false) == 0)
            {
                textbox.Text = "";
            }
        }
        /// <summary>
        /// With a null item collection, or 0 or 1 items, the event is marked handled and the base
        /// sort is never run.
        /// </summary>
        protected override void OnSorting(DataGridSortingEventArgs eventArgs)
        {
            if (Items is null || Items.Count <= 1)
            {
                eventArgs.Handled = true;
                return;
            }

            base.OnSorting(eventArgs);
        }

        /// <summary>
        /// Copy the grid headers and rows to the clipboard
        /// </summary>
        public void CopyToClipBoard()
        {
            // Null when ItemsSource is null; in that case only the header line is copied.
            var rows = GetDataGridRows();
            string strClipboard = "";

            // Each visible column adds its header text and a tab, so "Name" and "Qty" give
            // "Name\tQty\t" with a trailing tab.
            foreach (DataGridColumn column in Columns)
            {
                if (column.Visibility == Visibility.Visible)
                {
                    foreach (string s in GetColumnNameFromColumn(column))
                        strClipboard += s + "\t";
                }
            }

            // GetColumnNameFromColumn always yields at least one string, so the text is empty here
            // only when no column is visible.
            if (Operators.CompareString(strClipboard, string.Empty, false) != 0)
                strClipboard += Environment.NewLine;

            if (rows is not null)
            {
                // Only rows that have a generated container are in this list, so items without one
                // are not copied.
                foreach (DataGridRow dgr in rows)
                {
                    foreach (DataGridColumn column in Columns)
                    {
                        if (column.Visibility == Visibility.Visible)
                        {
                            // For a plain text cell, the code climbs logical parents from the
                            // TextBlock to find the enclosing DataGridCell.
                            if (column.GetCellContent(dgr) is TextBlock)
                            {
                                TextBlock txtBlk = (TextBlock)column.GetCellContent(dgr);
                                FrameworkElement parentCell = (FrameworkElement)txtBlk.Parent;
                                DataGridCell formatedCell = parentCell as DataGridCell;
                                while (formatedCell is null)
                                {
                                    parentCell = (FrameworkElement)parentCell.Parent;
                                    formatedCell = parentCell as DataGridCell;
                                    if (parentCell is null)
                                        break;
                                }

                                // A Tag on the cell is copied in place of the displayed text.
                                if (formatedCell is not null && formatedCell.Tag is not null)
                                    strClipboard += formatedCell.Tag.ToString() + "\t";
                                else
                                    strClipboard += txtBlk.Text + "\t";
                            }
                            else if (column.GetCellContent(dgr) is not null)
                            {
                                // Other cell content is flattened: the text of every TextBlock in
                                // its visual subtree is joined with spaces and trimmed. For
                                // example, "12" and "kg" become "12 kg".
                                string txt = "";
                                foreach (TextBlock txtblk in GetVisualChildCollection<TextBlock>(column.GetCellContent(dgr)))
                                    txt += " " + txtblk.Text;

                                strClipboard += txt.Trim() + "\t";
                            }
                        }
                    }
                    strClipboard += Environment.NewLine;
                }
            }

            System.Windows.Clipboard.SetText(strClipboard);
        }

        /// <summary>
        /// Scans the whole grid's visual tree for DataGridColumnHeaders bound to this column. For
        /// each match it joins that header's TextBlock texts with spaces and trims the result. If
        /// nothing matches it returns a single empty string, so the caller still writes a tab for
        /// the column.
        /// </summary>
        private IEnumerable<string> GetColumnNameFromColumn(DataGridColumn column)
        {
            var headers = GetVisualChildCollection<DataGridColumnHeader>(this);
            var results = new List<string>();

            foreach (var header in headers)
            {
                if (header.Column is not null && header.Column.Equals(column))
                {
                    // Starts as null, not empty, so a header with no TextBlocks adds nothing to
                    // results.
                    string columnHeader = null;
                    foreach (TextBlock txtblk in GetVisualChildCollection<TextBlock>(header))
                        columnHeader += " " + txtblk.Text;

                    if (columnHeader is not null)
                        results.Add(columnHeader.Trim());

                    columnHeader = null;
                }
            }

            if (results.Count == 0)
                results.Add(string.Empty);

            return results;
        }

        /// <summary>
        /// Get a list of the DataGridRow generated for the items source
        /// </summary>
        /// <returns></returns>
        public IEnumerable<DataGridRow> GetDataGridRows()
        {
            if (ItemsSource is null)
                return null;

            IList<DataGridRow> results = new List<DataGridRow>();
            foreach (var item in ItemsSource)
            {
                DataGridRow dgr = ItemContainerGenerator.ContainerFromItem(RuntimeHelpers.GetObjectValue(item)) as DataGridRow;
                if (dgr is not null)
                {
                    results.Add(dgr);
                }
            }

            return results;
        }
        /// <summary>
        /// Return the value of currentObject for the property "propertyString"
        /// </summary>
        /// <param name="currentObject"></param>
        /// <param name="propertyString"></param>
        /// <returns></returns>
        private object GetValueWithReflection(object currentObject, string propertyString)
        {
            if (currentObject is not null)
            {
                Type currentType = currentObject.GetType();

                if (currentType is not null)
                {
                    PropertyInfo pi = currentType.GetProperty(propertyString);

                    if (pi is not null)
                    {
                        return pi.GetValue(RuntimeHelpers.GetObjectValue(currentObject), null);
                    }
                }
            }

            return null;
        }

        /// <summary>
        /// Get the list of all visual elementes of the provide type
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="parent"></param>
        /// <returns></returns>
        private List<T> GetVisualChildCollection<T>(object parent) where T : Visual
        {
            List<T> visualCollection = new List<T>();
            GetVisualChildCollection(parent as DependencyObject, visualCollection);
            return visualCollection;
        }

        /// <summary>
        /// Get the list of all visual elementes of the provide type
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="parent"></param>
        /// <param name="visualCollection"></param>
        private void GetVisualChildCollection<T>(DependencyObject parent, List<T> visualCollection) where T : Visual
        {
            int count = VisualTreeHelper.GetChildrenCount(parent);

            for (int i = 0; i <= count - 1; i++)
            {
                DependencyObject child = VisualTreeHelper.GetChild(parent, i);
                if (child is T)
                {
                    visualCollection.Add(child as T);
                }
                else if (child is not null)
                {
                    GetVisualChildCollection(child, visualCollection);
                }
            }
        }
    }

}
