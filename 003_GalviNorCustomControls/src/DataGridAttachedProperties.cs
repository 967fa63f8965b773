using System.Windows;
using System.Windows.Controls;

namespace GalviNor.CustomControls
{
    /// <summary>
    /// Attached settings for data grids. UseStarSizing gives every column a star width so the
    /// columns share the grid's width.
    /// </summary>
    public static class DataGridAttachedProperties
    {
        public static readonly DependencyProperty UseStarSizingProperty = DependencyProperty.RegisterAttached("UseStarSizing", typeof(bool), typeof(DataGridAttachedProperties), new PropertyMetadata(false, OnUseStarSizingChanged));

        public static bool GetUseStarSizing(DependencyObject obj)
        {
            return (bool)obj.GetValue(UseStarSizingProperty);
        }

        public static void SetUseStarSizing(DependencyObject obj, bool value)
        {
            obj.SetValue(UseStarSizingProperty, value);
        }

        private static void OnUseStarSizingChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            var grid = d as DataGrid;
            if (grid is null)
                return;

            // Columns declared in XAML are all present once the grid is loaded.
            grid.Loaded -= HandleGridLoaded;
            if ((bool)e.NewValue)
            {
                grid.Loaded += HandleGridLoaded;
                if (grid.IsLoaded)
                    ApplyStarSizing(grid);
            }
        }

        private static void HandleGridLoaded(object sender, RoutedEventArgs e)
        {
            ApplyStarSizing((DataGrid)sender);
        }

        private static void ApplyStarSizing(DataGrid grid)
        {
            foreach (DataGridColumn column in grid.Columns)
                column.Width = new DataGridLength(1, DataGridLengthUnitType.Star);
        }
    }
}
