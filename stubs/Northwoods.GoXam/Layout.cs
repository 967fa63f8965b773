// Stands in for Northwoods GoXam: the diagram layouts (DiagramLayout, LayeredDigraphLayout and their vertexes).
using System.Collections.Generic;
using System.Linq;
using System.Windows;

namespace Northwoods.GoXam.Layout
{
    public interface IDiagramLayout
    {
        Diagram Diagram { get; set; }

        void DoLayout(IEnumerable<Node> nodes, IEnumerable<Link> links);
    }

    /// <summary>Places the given nodes; the base layout leaves them where they are.</summary>
    public class DiagramLayout : FrameworkElement, IDiagramLayout
    {
        public Diagram Diagram { get; set; }

        public virtual void DoLayout(IEnumerable<Node> nodes, IEnumerable<Link> links)
        {
        }

        public void InvalidateLayout()
        {
            Diagram?.LayoutDiagram();
        }
    }

    public class CircularVertex
    {
        public Node Node { get; set; }
    }

    public class LayeredDigraphVertex
    {
        public Node Node { get; set; }

        /// <summary>The layer (column) the vertex is placed in.</summary>
        public int Layer { get; set; }
    }

    public class LayeredDigraphNetwork
    {
        public List<LayeredDigraphVertex> Vertexes { get; } = new List<LayeredDigraphVertex>();
    }

    /// <summary>
    /// Places the nodes in layers following the links: a node is one layer after the node its
    /// incoming link starts from. Nodes are then set out left to right by layer.
    /// </summary>
    public class LayeredDigraphLayout : DiagramLayout
    {
        public double LayerSpacing { get; set; } = 25;

        public LayeredDigraphNetwork Network { get; private set; }

        public override void DoLayout(IEnumerable<Node> nodes, IEnumerable<Link> links)
        {
            Network = new LayeredDigraphNetwork();
            foreach (Node n in nodes)
                Network.Vertexes.Add(new LayeredDigraphVertex { Node = n });
            _Links = links.ToList();
            AssignLayers();
            var row = new Dictionary<int, double>();
            foreach (var v in Network.Vertexes)
            {
                double y;
                row.TryGetValue(v.Layer, out y);
                v.Node.Move(new Point(v.Layer * (LayerSpacing + v.Node.Bounds.Width), y), false);
                row[v.Layer] = y + v.Node.Bounds.Height + LayerSpacing;
            }
        }

        private List<Link> _Links = new List<Link>();

        protected virtual void AssignLayers()
        {
            var byNode = Network.Vertexes.ToDictionary(v => v.Node);
            bool changed = true;
            for (int pass = 0; changed && pass < Network.Vertexes.Count; pass++)
            {
                changed = false;
                foreach (Link l in _Links)
                {
                    LayeredDigraphVertex from, to;
                    if (l.FromNode == null || l.ToNode == null) continue;
                    if (!byNode.TryGetValue(l.FromNode, out from) || !byNode.TryGetValue(l.ToNode, out to)) continue;
                    if (to.Layer < from.Layer + 1) { to.Layer = from.Layer + 1; changed = true; }
                }
            }
        }
    }
}
