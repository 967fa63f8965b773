// Stands in for DynamicDataDisplay: ChartPlotter, its viewport and the line graphs drawn in it.
using System;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using Microsoft.Research.DynamicDataDisplay.Charts;
using Microsoft.Research.DynamicDataDisplay.DataSources;

namespace Microsoft.Research.DynamicDataDisplay
{
    /// <summary>An element shown by a plotter (graphs, axes, cursors).</summary>
    public interface IPlotterElement
    {
        void OnPlotterAttached(ChartPlotter plotter);

        void OnPlotterDetaching(ChartPlotter plotter);
    }

    /// <summary>
    /// A chart: its Children are drawn in CentralGrid over the data area Visible (data
    /// coordinates), which the Viewport maps to the screen.
    /// </summary>
    [ContentProperty("Children")]
    public class ChartPlotter : ContentControl
    {
        private GeneralAxis _HorizontalAxis;
        private GeneralAxis _VerticalAxis;

        /// <summary>
        /// Unlike ChartPlotter of DynamicDataDisplay, which starts with default axes and mouse and
        /// keyboard navigation, this stub starts with no axes, no navigation and an empty Children
        /// collection.
        /// </summary>
        public ChartPlotter()
        {
            MainGrid = new Grid();
            CentralGrid = new Grid { ClipToBounds = true };
            MainGrid.Children.Add(CentralGrid);
            Content = MainGrid;
            Viewport = new Viewport2D(this);
            Legend = new Legend();
            Children = new ObservableCollection<IPlotterElement>();
            Children.CollectionChanged += HandleChildrenChanged;
        }

        public ObservableCollection<IPlotterElement> Children { get; }

        public Grid MainGrid { get; }

        public Grid CentralGrid { get; }

        public Viewport2D Viewport { get; }

        public Legend Legend { get; }

        public bool LegendVisible
        {
            get { return Legend.Visibility == Visibility.Visible; }
            set { Legend.Visibility = value ? Visibility.Visible : Visibility.Collapsed; }
        }

        /// <summary>The data area shown.</summary>
        public Rect Visible
        {
            get { return Viewport.Visible; }
            set { Viewport.Visible = value; }
        }

        public GeneralAxis HorizontalAxis
        {
            get { return _HorizontalAxis; }
            set { ReplaceAxis(ref _HorizontalAxis, value, AxisPlacement.Bottom); }
        }

        public GeneralAxis VerticalAxis
        {
            get { return _VerticalAxis; }
            set { ReplaceAxis(ref _VerticalAxis, value, AxisPlacement.Left); }
        }

        public void FitToView()
        {
            Viewport.FitToView();
        }

        /// <summary>Writes an image of the chart to the stream, encoded after the extension (png, jpg, bmp, gif, tif).</summary>
        public void SaveScreenshotToStream(Stream stream, string fileExtension)
        {
            var bmp = new RenderTargetBitmap(Math.Max(1, (int)ActualWidth), Math.Max(1, (int)ActualHeight), 96, 96, PixelFormats.Pbgra32);
            bmp.Render(this);
            BitmapEncoder encoder;
            switch ((fileExtension ?? "").TrimStart('.').ToLowerInvariant())
            {
                case "jpg":
                case "jpeg": encoder = new JpegBitmapEncoder(); break;
                case "bmp": encoder = new BmpBitmapEncoder(); break;
                case "gif": encoder = new GifBitmapEncoder(); break;
                case "tif":
                case "tiff": encoder = new TiffBitmapEncoder(); break;
                default: encoder = new PngBitmapEncoder(); break;
            }
            encoder.Frames.Add(BitmapFrame.Create(bmp));
            encoder.Save(stream);
        }

        internal void Redraw()
        {
            foreach (var graph in Children.OfType<LineGraph>())
                graph.InvalidateVisual();
        }

        private void ReplaceAxis(ref GeneralAxis axis, GeneralAxis value, AxisPlacement placement)
        {
            if (axis != null) MainGrid.Children.Remove(axis);
            axis = value;
            if (axis != null)
            {
                axis.Placement = placement;
                MainGrid.Children.Add(axis);
            }
        }

        private void HandleChildrenChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.OldItems != null)
                foreach (IPlotterElement item in e.OldItems)
                {
                    item.OnPlotterDetaching(this);
                    if (item is UIElement elt) CentralGrid.Children.Remove(elt);
                }
            if (e.NewItems != null)
                foreach (IPlotterElement item in e.NewItems)
                {
                    if (item is UIElement elt) CentralGrid.Children.Add(elt);
                    item.OnPlotterAttached(this);
                }
        }
    }

    /// <summary>Maps the data area (Visible) to the plotter's central area.</summary>
    public class Viewport2D
    {
        private readonly ChartPlotter _Plotter;
        private Rect _Visible = new Rect(0, 0, 1, 1);

        internal Viewport2D(ChartPlotter plotter)
        {
            _Plotter = plotter;
        }

        /// <summary>How much larger than the data the fitted view is (1 = exactly the data).</summary>
        public double ClipToBoundsFactor { get; set; } = 1;

        public Rect Visible
        {
            get { return _Visible; }
            set { _Visible = value; _Plotter.Redraw(); }
        }

        public CoordinateTransform Transform
        {
            get { return new CoordinateTransform(_Visible, new Rect(0, 0, _Plotter.CentralGrid.ActualWidth, _Plotter.CentralGrid.ActualHeight)); }
        }

        /// <summary>Shows all the points of the plotter's graphs.</summary>
        public void FitToView()
        {
            var points = _Plotter.Children.OfType<LineGraph>().SelectMany(g => g.DataSource.GetPoints()).ToList();
            if (points.Count == 0) return;
            double minX = points.Min(p => p.X), maxX = points.Max(p => p.X);
            double minY = points.Min(p => p.Y), maxY = points.Max(p => p.Y);
            double w = Math.Max(maxX - minX, 1e-9) * ClipToBoundsFactor, h = Math.Max(maxY - minY, 1e-9) * ClipToBoundsFactor;
            Visible = new Rect((minX + maxX - w) / 2, (minY + maxY - h) / 2, w, h);
        }
    }

    /// <summary>Conversion between data coordinates and screen coordinates (y grows upwards in data).</summary>
    public class CoordinateTransform
    {
        private readonly Rect _Data;
        private readonly Rect _Screen;

        public CoordinateTransform(Rect data, Rect screen)
        {
            _Data = data;
            _Screen = screen;
        }

        public Point DataToScreen(Point p)
        {
            return new Point(_Screen.X + (p.X - _Data.X) / _Data.Width * _Screen.Width,
                             _Screen.Y + _Screen.Height - (p.Y - _Data.Y) / _Data.Height * _Screen.Height);
        }

        public Point ScreenToData(Point p)
        {
            return new Point(_Data.X + (p.X - _Screen.X) / _Screen.Width * _Data.Width,
                             _Data.Y + (_Screen.Y + _Screen.Height - p.Y) / _Screen.Height * _Data.Height);
        }
    }

    /// <summary>
    /// The legend here is an empty control that lists no graphs, and AutoShowAndHide is only
    /// stored; the DynamicDataDisplay legend lists each graph's description.
    /// </summary>
    public class Legend : ContentControl
    {
        public bool AutoShowAndHide { get; set; } = true;
    }

    /// <summary>The name a graph shows in the legend.</summary>
    public class PenDescription
    {
        public PenDescription(string description)
        {
            Brief = description;
        }

        public string Brief { get; }

        public override string ToString()
        {
            return Brief;
        }
    }

    /// <summary>A polyline through the points of its data source, drawn with LinePen.</summary>
    public class LineGraph : FrameworkElement, IPlotterElement
    {
        private ChartPlotter _Plotter;

        public LineGraph(IPointDataSource pointSource)
        {
            DataSource = pointSource;
        }

        public IPointDataSource DataSource { get; }

        public PenDescription Description { get; set; }

        public Pen LinePen { get; set; } = new Pen(Brushes.Blue, 1);

        public void OnPlotterAttached(ChartPlotter plotter)
        {
            _Plotter = plotter;
            InvalidateVisual();
        }

        public void OnPlotterDetaching(ChartPlotter plotter)
        {
            _Plotter = null;
        }

        protected override void OnRender(DrawingContext dc)
        {
            if (_Plotter == null || DataSource == null) return;
            var transform = _Plotter.Viewport.Transform;
            var screen = DataSource.GetPoints().Select(transform.DataToScreen).ToList();
            for (int i = 1; i < screen.Count; i++)
                dc.DrawLine(LinePen, screen[i - 1], screen[i]);
        }
    }
}

namespace Microsoft.Research.DynamicDataDisplay.Charts.Navigation
{
    /// <summary>Follows the mouse over the plotter (Position, screen coordinates) with optional cross lines.</summary>
    public class CursorCoordinateGraph : Canvas, IPlotterElement
    {
        private readonly System.Windows.Shapes.Line _HorizontalLine = new System.Windows.Shapes.Line { Stroke = Brushes.Gray, StrokeThickness = 1 };
        private readonly System.Windows.Shapes.Line _VerticalLine = new System.Windows.Shapes.Line { Stroke = Brushes.Gray, StrokeThickness = 1 };
        private ChartPlotter _Plotter;

        /// <summary>
        /// The stub draws only the two cross lines; the DynamicDataDisplay cursor graph also writes
        /// the cursor's coordinates as text beside it.
        /// </summary>
        public CursorCoordinateGraph()
        {
            IsHitTestVisible = false;
            Children.Add(_HorizontalLine);
            Children.Add(_VerticalLine);
        }

        public Point Position { get; private set; }

        public bool ShowHorizontalLine
        {
            get { return _HorizontalLine.Visibility == Visibility.Visible; }
            set { _HorizontalLine.Visibility = value ? Visibility.Visible : Visibility.Collapsed; }
        }

        public bool ShowVerticalLine
        {
            get { return _VerticalLine.Visibility == Visibility.Visible; }
            set { _VerticalLine.Visibility = value ? Visibility.Visible : Visibility.Collapsed; }
        }

        public void OnPlotterAttached(ChartPlotter plotter)
        {
            _Plotter = plotter;
            plotter.CentralGrid.PreviewMouseMove += HandleMouseMove;
        }

        public void OnPlotterDetaching(ChartPlotter plotter)
        {
            plotter.CentralGrid.PreviewMouseMove -= HandleMouseMove;
            _Plotter = null;
        }

        private void HandleMouseMove(object sender, System.Windows.Input.MouseEventArgs e)
        {
            Position = e.GetPosition(_Plotter.CentralGrid);
            _HorizontalLine.X1 = 0;
            _HorizontalLine.X2 = ActualWidth;
            _HorizontalLine.Y1 = _HorizontalLine.Y2 = Position.Y;
            _VerticalLine.Y1 = 0;
            _VerticalLine.Y2 = ActualHeight;
            _VerticalLine.X1 = _VerticalLine.X2 = Position.X;
        }
    }
}
