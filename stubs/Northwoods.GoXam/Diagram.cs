// Stands in for Northwoods GoXam: the Diagram control and what it holds (panel, part and layout managers, layers, tools).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using Northwoods.GoXam.Layout;
using Northwoods.GoXam.Model;
using Northwoods.GoXam.Tool;

namespace Northwoods.GoXam
{
    /// <summary>
    /// A diagram over a model: NodesSource and LinksSource are the model's lists; Nodes and Links
    /// are the parts shown (kept by the PartManager); Layout places them.
    /// </summary>
    public class Diagram : Control
    {
        public static readonly DependencyProperty NodesSourceProperty = DependencyProperty.Register("NodesSource", typeof(IEnumerable), typeof(Diagram), new PropertyMetadata(null, (d, e) => ((Diagram)d).OnSourceChanged()));
        public static readonly DependencyProperty LinksSourceProperty = DependencyProperty.Register("LinksSource", typeof(IEnumerable), typeof(Diagram), new PropertyMetadata(null, (d, e) => ((Diagram)d).OnSourceChanged()));
        public static readonly DependencyProperty LayoutProperty = DependencyProperty.Register("Layout", typeof(DiagramLayout), typeof(Diagram), new PropertyMetadata(null, (d, e) => { if (e.NewValue is DiagramLayout l) l.Diagram = (Diagram)d; }));

        private PartManager _PartManager;
        private LayoutManager _LayoutManager;
        private LinkingTool _LinkingTool;
        private RelinkingTool _RelinkingTool;
        private ClickCreatingTool _ClickCreatingTool;

        public static string LicenseKey { get; set; }

        public Diagram()
        {
            PartManager = new PartManager();
            LayoutManager = new LayoutManager();
            Panel = new DiagramPanel();
            PartsModel = new PartsModel();
            LinkingTool = new LinkingTool();
            RelinkingTool = new RelinkingTool();
            ClickCreatingTool = new ClickCreatingTool();
        }

        public event EventHandler<DiagramEventArgs> NodeCreated;
        public event EventHandler<DiagramEventArgs> LinkDrawn;
        public event EventHandler<DiagramEventArgs> InitialLayoutCompleted;

        public IEnumerable NodesSource
        {
            get { return (IEnumerable)GetValue(NodesSourceProperty); }
            set { SetValue(NodesSourceProperty, value); }
        }

        public IEnumerable LinksSource
        {
            get { return (IEnumerable)GetValue(LinksSourceProperty); }
            set { SetValue(LinksSourceProperty, value); }
        }

        public DiagramLayout Layout
        {
            get { return (DiagramLayout)GetValue(LayoutProperty); }
            set { SetValue(LayoutProperty, value); }
        }

        public IDiagramModel Model { get; set; }

        public PartsModel PartsModel { get; }

        public DiagramPanel Panel { get; }

        public PartManager PartManager
        {
            get { return _PartManager; }
            set { _PartManager = value; if (value != null) value.Diagram = this; }
        }

        public LayoutManager LayoutManager
        {
            get { return _LayoutManager; }
            set { _LayoutManager = value; if (value != null) value.Diagram = this; }
        }

        public LinkingTool LinkingTool
        {
            get { return _LinkingTool; }
            set { _LinkingTool = value; if (value != null) value.Diagram = this; }
        }

        public RelinkingTool RelinkingTool
        {
            get { return _RelinkingTool; }
            set { _RelinkingTool = value; if (value != null) value.Diagram = this; }
        }

        public ClickCreatingTool ClickCreatingTool
        {
            get { return _ClickCreatingTool; }
            set { _ClickCreatingTool = value; if (value != null) value.Diagram = this; }
        }

        public IEnumerable<Node> Nodes
        {
            get { return PartManager.Nodes; }
        }

        public IEnumerable<Link> Links
        {
            get { return PartManager.Links; }
        }

        public IList<Part> SelectedParts { get; } = new List<Part>();

        public Part SelectedPart
        {
            get { return SelectedParts.FirstOrDefault(); }
        }

        public MouseEventArgs LastMouseEventArgs { get; private set; }

        public Point LastMousePointInModel { get; private set; }

        protected override void OnPreviewMouseMove(MouseEventArgs e)
        {
            LastMouseEventArgs = e;
            // The point is the mouse position relative to the Diagram control itself, with no
            // conversion for scale or scroll offset; GoXam gives this property in model
            // coordinates.
            LastMousePointInModel = e.GetPosition(this);
            base.OnPreviewMouseMove(e);
        }

        /// <summary>Lays the parts out again with Layout.</summary>
        public void LayoutDiagram()
        {
            Layout?.DoLayout(Nodes, Links);
        }

        /// <summary>The resource with this key, looked up from the element up to the application.</summary>
        public static T FindResource<T>(FrameworkElement elt, object key) where T : class
        {
            return elt?.TryFindResource(key) as T;
        }

        private void OnSourceChanged()
        {
            if (Model == null && (NodesSource != null || LinksSource != null))
                Model = new GraphLinksModel<object, object, object, object>();
            if (Model != null)
            {
                Model.NodesSource = NodesSource;
                Model.LinksSource = LinksSource;
            }
            PartManager.Rebuild(NodesSource, LinksSource);
            // This stub raises the event on every change of NodesSource or LinksSource, without
            // running Layout first; GoXam raises it once the initial layout has completed.
            InitialLayoutCompleted?.Invoke(this, new DiagramEventArgs());
        }

        internal void RaiseNodeCreated(Part part)
        {
            NodeCreated?.Invoke(this, new DiagramEventArgs { Part = part });
        }

        internal void RaiseLinkDrawn(Part part)
        {
            LinkDrawn?.Invoke(this, new DiagramEventArgs { Part = part });
        }
    }

    public class DiagramEventArgs : RoutedEventArgs
    {
        public Part Part { get; set; }
    }

    /// <summary>A model of parts themselves, for parts that stand for no data (such as tool cursors).</summary>
    public class PartsModel
    {
        private readonly List<Node> _Nodes = new List<Node>();

        public void AddNode(Node node)
        {
            if (node != null && !_Nodes.Contains(node)) _Nodes.Add(node);
        }

        public void RemoveNode(Node node)
        {
            _Nodes.Remove(node);
        }
    }

    public enum SearchLayers
    {
        None = 0,
        Nodes = 1,
        Links = 2,
        Parts = 3,
        All = 0xFFFF
    }

    /// <summary>The panel the diagram draws its parts on.</summary>
    public class DiagramPanel : Canvas
    {
        /// <summary>
        /// Scale is only stored here and zooms nothing; in GoXam setting it changes the scale at
        /// which the diagram is drawn.
        /// </summary>
        public double Scale { get; set; } = 1;

        /// <summary>True for the second click of a double click.</summary>
        public static bool IsDoubleClick(MouseButtonEventArgs e)
        {
            return e != null && e.ClickCount == 2;
        }

        /// <summary>The elements at point p (model coordinates), as found by finder and kept by pred.</summary>
        public IEnumerable<T> FindElementsAt<T>(Point p, Func<DependencyObject, T> finder, Predicate<T> pred, SearchLayers layers) where T : class
        {
            var found = new List<T>();
            // The layers argument is ignored and p is hit-tested as a panel point, while GoXam
            // searches only the given layers.
            VisualTreeHelper.HitTest(this, null, r =>
            {
                T elt = finder(r.VisualHit);
                if (elt != null && (pred == null || pred(elt)) && !found.Contains(elt)) found.Add(elt);
                return HitTestResultBehavior.Continue;
            }, new PointHitTestParameters(p));
            return found;
        }

        /// <summary>A bitmap of the panel's contents at the given size, resolution, offset and scale.</summary>
        public BitmapSource MakeBitmap(Size sz, double dpi, Point offset, double scale)
        {
            var bmp = new RenderTargetBitmap(Math.Max(1, (int)(sz.Width * dpi / 96)), Math.Max(1, (int)(sz.Height * dpi / 96)), dpi, dpi, PixelFormats.Pbgra32);
            var visual = new DrawingVisual();
            using (var dc = visual.RenderOpen())
            {
                dc.PushTransform(new ScaleTransform(scale, scale));
                dc.PushTransform(new TranslateTransform(-offset.X, -offset.Y));
                dc.DrawRectangle(new VisualBrush(this), null, new Rect(new Point(0, 0), new Size(ActualWidth, ActualHeight)));
            }
            bmp.Render(visual);
            return bmp;
        }
    }

    public class NodeLayer : Canvas
    {
    }

    public class LinkLayer : Canvas
    {
    }

    /// <summary>Makes and removes the parts for the model's node and link data.</summary>
    public class PartManager
    {
        private readonly List<Node> _Nodes = new List<Node>();
        private readonly List<Link> _Links = new List<Link>();
        private readonly NodeLayer _NodeLayer = new NodeLayer();
        private readonly LinkLayer _LinkLayer = new LinkLayer();

        public Diagram Diagram { get; internal set; }

        public IEnumerable<Node> Nodes
        {
            get { return _Nodes; }
        }

        public IEnumerable<Link> Links
        {
            get { return _Links; }
        }

        internal void Rebuild(IEnumerable nodesSource, IEnumerable linksSource)
        {
            foreach (var n in _Nodes.ToList()) { _Nodes.Remove(n); OnNodeRemoved(n, _NodeLayer); }
            foreach (var l in _Links.ToList()) { _Links.Remove(l); OnLinkRemoved(l, _LinkLayer); }
            if (nodesSource != null)
                foreach (object data in nodesSource)
                {
                    // Parts made here go into no layer and get no data template, so the stub draws
                    // no node or link; GoXam's part manager builds each part from its template and
                    // adds it to a layer.
                    var node = new Node { Data = data, Content = data, Diagram = Diagram };
                    _Nodes.Add(node);
                    OnNodeAdded(node);
                }
            if (linksSource != null)
                foreach (object data in linksSource)
                {
                    var link = new Link { Data = data, Content = data, Diagram = Diagram };
                    _Links.Add(link);
                    OnLinkAdded(link);
                }
        }

        protected virtual void OnNodeAdded(Node node)
        {
        }

        protected virtual void OnLinkAdded(Link link)
        {
        }

        protected virtual void OnNodeRemoved(Node node, NodeLayer layer)
        {
        }

        protected virtual void OnLinkRemoved(Link link, LinkLayer layer)
        {
        }

        /// <summary>Removes the parts' data from the diagram's model lists.</summary>
        public virtual void DeleteParts(IEnumerable<Part> coll)
        {
            foreach (Part p in coll.ToList())
            {
                if (p is Link) (Diagram?.Model?.LinksSource as IList)?.Remove(p.Data);
                else (Diagram?.Model?.NodesSource as IList)?.Remove(p.Data);
            }
        }
    }

    /// <summary>Decides which parts a layout may move and runs the diagram's layout.</summary>
    public class LayoutManager
    {
        public Diagram Diagram { get; internal set; }

        /// <summary>
        /// Animated is only stored in this stub; in GoXam it makes layouts move the parts with
        /// animation.
        /// </summary>
        public bool Animated { get; set; } = true;

        protected virtual void PerformLayout()
        {
            Diagram?.LayoutDiagram();
        }

        public virtual bool CanLayoutPart(Part p, IDiagramLayout lay)
        {
            return p != null && p.Visible;
        }
    }

    /// <summary>Templates chosen by the category of the data.</summary>
    public class DataTemplateDictionary : Dictionary<string, DataTemplate>
    {
        public DataTemplate Default { get; set; }
    }

    public static class Commands
    {
        public static readonly RoutedUICommand IncreaseZoom = new RoutedUICommand("Increase Zoom", "IncreaseZoom", typeof(Commands));
        public static readonly RoutedUICommand DecreaseZoom = new RoutedUICommand("Decrease Zoom", "DecreaseZoom", typeof(Commands));
        public static readonly RoutedUICommand ResetZoom = new RoutedUICommand("Reset Zoom", "ResetZoom", typeof(Commands));
        public static readonly RoutedUICommand Print = new RoutedUICommand("Print", "Print", typeof(Commands));
        public static readonly RoutedUICommand Copy = new RoutedUICommand("Copy", "Copy", typeof(Commands));
        public static readonly RoutedUICommand SaveAs = new RoutedUICommand("Save As", "SaveAs", typeof(Commands));
    }

    /// <summary>Panel that places its children along a link's route.</summary>
    public class LinkPanel : Panel
    {
        /// <summary>
        /// This stub has no measure or arrange code, so Index and Fraction place nothing; GoXam's
        /// LinkPanel uses them to put each child at a point along the link's route.
        /// </summary>
        public static readonly DependencyProperty IndexProperty = DependencyProperty.RegisterAttached("Index", typeof(int), typeof(LinkPanel), new PropertyMetadata(0));
        public static readonly DependencyProperty FractionProperty = DependencyProperty.RegisterAttached("Fraction", typeof(double), typeof(LinkPanel), new PropertyMetadata(0.0));

        public static int GetIndex(DependencyObject d) { return (int)d.GetValue(IndexProperty); }
        public static void SetIndex(DependencyObject d, int v) { d.SetValue(IndexProperty, v); }
        public static double GetFraction(DependencyObject d) { return (double)d.GetValue(FractionProperty); }
        public static void SetFraction(DependencyObject d, double v) { d.SetValue(FractionProperty, v); }
    }

    public enum NodeFigure
    {
        Rectangle,
        Ellipse,
        Circle,
        Diamond,
        Cluster
    }

    /// <summary>Panel of a node's elements; Figure is the shape an element takes.</summary>
    public class NodePanel : Panel
    {
        /// <summary>
        /// Figure is only stored here and no shape is drawn for it, unlike GoXam's NodePanel, which
        /// gives the element the outline of that figure.
        /// </summary>
        public static readonly DependencyProperty FigureProperty = DependencyProperty.RegisterAttached("Figure", typeof(NodeFigure), typeof(NodePanel), new PropertyMetadata(NodeFigure.Rectangle));

        public static NodeFigure GetFigure(DependencyObject d) { return (NodeFigure)d.GetValue(FigureProperty); }
        public static void SetFigure(DependencyObject d, NodeFigure v) { d.SetValue(FigureProperty, v); }
    }
}
