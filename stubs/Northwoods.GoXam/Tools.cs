// Stands in for Northwoods GoXam: the diagram tools (dragging, linking, relinking, reshaping, click-creating).
using System.Collections.Generic;
using System.Windows;
using System.Windows.Shapes;

namespace Northwoods.GoXam.Tool
{
    /// <summary>A mouse tool of a diagram; DoActivate / DoStart ... DoStop / DoDeactivate frame its use.</summary>
    public class DiagramTool : FrameworkElement
    {
        public Diagram Diagram { get; set; }

        public bool Active { get; private set; }

        public virtual void DoActivate()
        {
            Active = true;
        }

        public virtual void DoDeactivate()
        {
            Active = false;
        }

        public virtual void DoStart()
        {
        }

        public virtual void DoStop()
        {
        }

        public virtual void DoCancel()
        {
            StopTool();
        }

        public void StopTool()
        {
            DoStop();
            DoDeactivate();
        }
    }

    /// <summary>Moves (or copies) the selected parts with the mouse.</summary>
    public class DraggingTool : DiagramTool
    {
        /// <summary>Where a dragged part started.</summary>
        public class Info
        {
            public Point Point { get; set; }
        }

        public Dictionary<Part, Info> DraggedParts { get; protected set; }

        public Dictionary<Part, Info> CopiedParts { get; protected set; }

        protected virtual void DragOver(Point pt, bool moving, bool copying)
        {
        }

        protected virtual void DropOnto(Point pt)
        {
        }

        /// <summary>The location a dragged node moves to; the base tool takes it as given.</summary>
        protected virtual Point ComputeMove(Node n, Point newloc, Dictionary<Part, Info> draggedparts)
        {
            return newloc;
        }
    }

    /// <summary>Draws a new link between two nodes.</summary>
    public class LinkingTool : DiagramTool
    {
        public virtual bool IsValidFrom(Node fromnode, FrameworkElement fromport)
        {
            return fromnode != null;
        }

        public virtual bool IsValidTo(Node tonode, FrameworkElement toport)
        {
            return tonode != null;
        }

        public virtual bool IsValidLink(Node fromnode, FrameworkElement fromport, Node tonode, FrameworkElement toport)
        {
            return IsValidFrom(fromnode, fromport) && IsValidTo(tonode, toport) && !Equals(fromnode, tonode);
        }
    }

    /// <summary>Moves an end of an existing link to another node.</summary>
    public class RelinkingTool : LinkingTool
    {
    }

    public enum ReshapeBehavior
    {
        None,
        Horizontal,
        Vertical,
        All
    }

    /// <summary>Base of the tools that reshape a part through handles; ReshapeBehavior is set on each handle.</summary>
    public class ReshapingBaseTool : DiagramTool
    {
        public static readonly DependencyProperty ReshapeBehaviorProperty = DependencyProperty.RegisterAttached("ReshapeBehavior", typeof(ReshapeBehavior), typeof(ReshapingBaseTool), new PropertyMetadata(ReshapeBehavior.None));

        public static ReshapeBehavior GetReshapeBehavior(DependencyObject d) { return (ReshapeBehavior)d.GetValue(ReshapeBehaviorProperty); }
        public static void SetReshapeBehavior(DependencyObject d, ReshapeBehavior v) { d.SetValue(ReshapeBehaviorProperty, v); }

        /// <summary>The handle being dragged.</summary>
        public FrameworkElement Handle { get; set; }
    }

    /// <summary>Moves the points of a selected link's route through its handles.</summary>
    public class LinkReshapingTool : ReshapingBaseTool
    {
        public Link AdornedLink { get; set; }

        public int HandleIndex { get; set; }

        public virtual void UpdateAdornments(Part part)
        {
        }

        protected virtual void DoReshape(Point newPoint)
        {
            if (AdornedLink != null && HandleIndex < AdornedLink.Route.PointsCount)
                AdornedLink.Route.SetPoint(HandleIndex, newPoint);
        }
    }

    /// <summary>Creates a node where the user clicks.</summary>
    public class ClickCreatingTool : DiagramTool
    {
        public virtual void InsertNode(Point loc)
        {
        }
    }

    /// <summary>A handle a tool shows on a part.</summary>
    public class ToolHandle : Shape
    {
        protected override System.Windows.Media.Geometry DefiningGeometry
        {
            get { return new System.Windows.Media.RectangleGeometry(new Rect(0, 0, Width, Height)); }
        }
    }
}
