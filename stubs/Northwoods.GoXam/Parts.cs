// Stands in for Northwoods GoXam: the parts a diagram shows (Part, Node, Group, Link, Adornment, Route).
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Northwoods.GoXam.Layout;

namespace Northwoods.GoXam
{
    /// <summary>A diagram element showing one node or link data (Data).</summary>
    public class Part : ContentControl
    {
        private readonly Dictionary<string, Adornment> _Adornments = new Dictionary<string, Adornment>();
        private Point _Position = new Point(double.NaN, double.NaN);

        public object Data { get; set; }

        public string Id { get; set; }

        public string LayerName { get; set; } = "";

        public bool IsSelected { get; set; }

        public bool Visible { get; set; } = true;

        public bool IsBoundToData
        {
            get { return Data != null; }
        }

        public Diagram Diagram { get; internal set; }

        /// <summary>Top-left corner of the part in model coordinates.</summary>
        public Point Position
        {
            get { return _Position; }
            set { _Position = value; }
        }

        public Rect Bounds
        {
            get
            {
                var size = DesiredSize;
                return new Rect(double.IsNaN(_Position.X) ? 0 : _Position.X, double.IsNaN(_Position.Y) ? 0 : _Position.Y, size.Width, size.Height);
            }
        }

        /// <summary>
        /// The animated argument is ignored and the position is set at once, unlike GoXam, where a
        /// true value animates the part to its new position.
        /// </summary>
        public void Move(Point newpos, bool animated)
        {
            Position = newpos;
        }

        public void InvalidateRelationships()
        {
            InvalidateVisual();
        }

        public void Remeasure()
        {
            InvalidateMeasure();
        }

        public Adornment GetAdornment(string category)
        {
            Adornment ad;
            return _Adornments.TryGetValue(category, out ad) ? ad : null;
        }

        public void SetAdornment(string category, Adornment ad)
        {
            if (ad == null)
                _Adornments.Remove(category);
            else
                _Adornments[category] = ad;
        }

        public Point GetElementPoint(FrameworkElement elt, Spot spot)
        {
            var size = new Size(elt.ActualWidth, elt.ActualHeight);
            return new Point(Bounds.X + spot.X * size.Width + spot.OffsetX, Bounds.Y + spot.Y * size.Height + spot.OffsetY);
        }

        public static bool IsVisibleElement(FrameworkElement elt)
        {
            return elt != null && elt.Visibility == Visibility.Visible;
        }

        /// <summary>The nearest ancestor of type T in the visual tree, the element itself included.</summary>
        public static T FindAncestor<T>(DependencyObject v) where T : DependencyObject
        {
            while (v != null)
            {
                if (v is T found) return found;
                v = VisualTreeHelper.GetParent(v) ?? LogicalTreeHelper.GetParent(v);
            }
            return null;
        }

        /// <summary>The first descendant in the visual tree that matches pred.</summary>
        public DependencyObject FindDescendant(Predicate<DependencyObject> pred)
        {
            return FindDescendant(this, pred);
        }

        private static DependencyObject FindDescendant(DependencyObject parent, Predicate<DependencyObject> pred)
        {
            int count = VisualTreeHelper.GetChildrenCount(parent);
            for (int i = 0; i < count; i++)
            {
                var child = VisualTreeHelper.GetChild(parent, i);
                if (pred(child)) return child;
                var found = FindDescendant(child, pred);
                if (found != null) return found;
            }
            return null;
        }
    }

    public class Node : Part
    {
        public static readonly DependencyProperty FromSpotProperty = DependencyProperty.RegisterAttached("FromSpot", typeof(Spot), typeof(Node), new PropertyMetadata(Spot.None));
        public static readonly DependencyProperty ToSpotProperty = DependencyProperty.RegisterAttached("ToSpot", typeof(Spot), typeof(Node), new PropertyMetadata(Spot.None));

        public Point Location
        {
            get { return Position; }
            set { Position = value; }
        }

        public bool IsLinkLabel { get; set; }

        /// <summary>The node's elements that links connect to; the node itself when it names none.</summary>
        public IEnumerable<FrameworkElement> Ports
        {
            // This stub always yields only the node itself, even when elements inside it name
            // ports, unlike GoXam, which collects the node's elements that have a port id.
            get { yield return this; }
        }

        /// <summary>The link this node labels, when it is a link label.</summary>
        public Link LabeledLink { get; set; }

        public static Spot GetFromSpot(DependencyObject d)
        {
            return (Spot)d.GetValue(FromSpotProperty);
        }

        public static void SetFromSpot(DependencyObject d, Spot v)
        {
            d.SetValue(FromSpotProperty, v);
        }

        public static Spot GetToSpot(DependencyObject d)
        {
            return (Spot)d.GetValue(ToSpotProperty);
        }

        public static void SetToSpot(DependencyObject d, Spot v)
        {
            d.SetValue(ToSpotProperty, v);
        }
    }

    public class Group : Node
    {
        public DiagramLayout Layout { get; set; }
    }

    /// <summary>A part drawn over another part's element (AdornedElement), such as tool handles.</summary>
    public class Adornment : Node
    {
        public FrameworkElement AdornedElement { get; set; }

        public string Category { get; set; }

        public Spot LocationSpot { get; set; }
    }

    public class Link : Part
    {
        private Route _Route;

        public Link()
        {
            Route = new Route();
        }

        /// <summary>The shape drawing the link's route.</summary>
        public FrameworkElement Path { get; set; }

        public Route Route
        {
            get { return _Route; }
            set
            {
                _Route = value ?? new Route();
                _Route.Link = this;
            }
        }

        public Node FromNode { get; set; }

        /// <summary>The node shown as the link's label.</summary>
        public Node LabelNode { get; set; }

        public Node ToNode { get; set; }

        public bool CanReshape()
        {
            // This stub always returns true, unlike GoXam, where CanReshape also depends on the
            // part's Reshapable setting and on whether its layer and diagram allow reshaping.
            return true;
        }
    }

    /// <summary>The points of a link's route.</summary>
    public class Route
    {
        private readonly List<Point> _Points = new List<Point>();

        public Link Link { get; internal set; }

        public Spot FromSpot { get; set; } = Spot.None;

        public Spot ToSpot { get; set; } = Spot.None;

        public IList<Point> Points
        {
            get { return _Points; }
        }

        public int PointsCount
        {
            get { return _Points.Count; }
        }

        public int FirstPickIndex
        {
            get { return 0; }
        }

        public int LastPickIndex
        {
            get { return Math.Max(0, _Points.Count - 1); }
        }

        public Point GetPoint(int i)
        {
            return _Points[i];
        }

        public void SetPoint(int i, Point p)
        {
            _Points[i] = p;
        }

        public void InsertPoint(int i, Point p)
        {
            _Points.Insert(i, p);
        }

        public void RemovePoint(int i)
        {
            _Points.RemoveAt(i);
        }

        /// <summary>
        /// Without points yet, the route runs straight from the centre of the link's from-node to
        /// the centre of its to-node. True when the route has at least two points.
        /// </summary>
        protected virtual bool ComputePoints()
        {
            if (_Points.Count < 2 && Link != null && Link.FromNode != null && Link.ToNode != null)
            {
                _Points.Clear();
                Rect a = Link.FromNode.Bounds, b = Link.ToNode.Bounds;
                _Points.Add(new Point(a.X + a.Width / 2, a.Y + a.Height / 2));
                _Points.Add(new Point(b.X + b.Width / 2, b.Y + b.Height / 2));
            }
            return _Points.Count >= 2;
        }
    }

    /// <summary>A relative point of a rectangle: X and Y fractions plus offsets.</summary>
    public struct Spot
    {
        public Spot(double x, double y, double offx, double offy)
        {
            X = x;
            Y = y;
            OffsetX = offx;
            OffsetY = offy;
        }

        public double X { get; }
        public double Y { get; }
        public double OffsetX { get; }
        public double OffsetY { get; }

        public static readonly Spot None = new Spot(double.NaN, double.NaN, 0, 0);
        public static readonly Spot Default = None;
        public static readonly Spot TopLeft = new Spot(0, 0, 0, 0);
        public static readonly Spot MiddleLeft = new Spot(0, 0.5, 0, 0);
        public static readonly Spot MiddleRight = new Spot(1, 0.5, 0, 0);
        public static readonly Spot MiddleTop = new Spot(0.5, 0, 0, 0);
        public static readonly Spot MiddleBottom = new Spot(0.5, 1, 0, 0);
    }
}
