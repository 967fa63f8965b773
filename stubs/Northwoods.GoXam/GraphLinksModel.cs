// Stands in for Northwoods GoXam: GraphLinksModel, the model of nodes, groups and links of a diagram.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Linq;

namespace Northwoods.GoXam.Model
{
    /// <summary>The model as a diagram sees it.</summary>
    public interface IDiagramModel
    {
        event EventHandler<ModelChangedEventArgs> Changed;

        IEnumerable NodesSource { get; set; }

        IEnumerable LinksSource { get; set; }

        object FindNodeByKey(object key);
    }

    /// <summary>
    /// Holds node data in NodesSource and link data in LinksSource (lists the model adds to and
    /// removes from) and raises Changed as nodes and links come and go. Node data are
    /// GraphLinksModelNodeData and link data GraphLinksModelLinkData: the paths name those
    /// classes' own properties (Key, IsSubGraph, SubGraphKey, From, To, Category).
    /// </summary>
    public class GraphLinksModel<NodeType, NodeKey, PortKey, LinkType> : IDiagramModel
    {
        private IEnumerable _NodesSource;
        private IEnumerable _LinksSource;

        public event EventHandler<ModelChangedEventArgs> Changed;

        /// <summary>
        /// These paths are never read in this stub. Keys, group membership and link ends come only
        /// from the properties of GraphLinksModelNodeData and GraphLinksModelLinkData. In GoXam, by
        /// contrast, the model uses these property paths to read keys, groups and link ends from
        /// node and link data of any type.
        /// </summary>
        public string NodeKeyPath { get; set; } = "";
        public string NodeIsGroupPath { get; set; } = "";
        public string GroupNodePath { get; set; } = "";
        public string LinkFromPath { get; set; } = "";
        public string LinkToPath { get; set; } = "";
        public string LinkCategoryPath { get; set; } = "";
        public bool Modifiable { get; set; }
        public ValidUnconnectedLinks ValidUnconnectedLinks { get; set; }

        public IEnumerable NodesSource
        {
            get { return _NodesSource; }
            set
            {
                if (_NodesSource is INotifyCollectionChanged oldNodes) oldNodes.CollectionChanged -= HandleNodesChanged;
                _NodesSource = value;
                if (_NodesSource is INotifyCollectionChanged newNodes) newNodes.CollectionChanged += HandleNodesChanged;
            }
        }

        public IEnumerable LinksSource
        {
            get { return _LinksSource; }
            set
            {
                if (_LinksSource is INotifyCollectionChanged oldLinks) oldLinks.CollectionChanged -= HandleLinksChanged;
                _LinksSource = value;
                if (_LinksSource is INotifyCollectionChanged newLinks) newLinks.CollectionChanged += HandleLinksChanged;
            }
        }

        private IEnumerable<NodeType> Nodes
        {
            get { return _NodesSource is null ? Enumerable.Empty<NodeType>() : _NodesSource.OfType<NodeType>(); }
        }

        private IEnumerable<LinkType> Links
        {
            get { return _LinksSource is null ? Enumerable.Empty<LinkType>() : _LinksSource.OfType<LinkType>(); }
        }

        private static GraphLinksModelNodeData<NodeKey> NodeData(NodeType nodedata)
        {
            return nodedata as GraphLinksModelNodeData<NodeKey>;
        }

        private static GraphLinksModelLinkData<NodeKey, PortKey> LinkData(LinkType linkdata)
        {
            return linkdata as GraphLinksModelLinkData<NodeKey, PortKey>;
        }

        private static bool IsDefault(NodeKey key)
        {
            return EqualityComparer<NodeKey>.Default.Equals(key, default(NodeKey));
        }

        #region Nodes

        public NodeType FindNodeByKey(NodeKey key)
        {
            foreach (NodeType n in Nodes)
            {
                var data = NodeData(n);
                if (data != null && EqualityComparer<NodeKey>.Default.Equals(data.Key, key))
                    return n;
            }
            return default(NodeType);
        }

        object IDiagramModel.FindNodeByKey(object key)
        {
            return key is NodeKey k ? FindNodeByKey(k) : (object)null;
        }

        /// <summary>
        /// Adds the node data. A key already held by another node is first made unique through
        /// MakeNodeKeyUnique; when that fails the node is refused.
        /// </summary>
        public void AddNode(NodeType nodedata)
        {
            if (nodedata == null) return;
            if (Nodes.Contains(nodedata)) return;
            var data = NodeData(nodedata);
            if (data != null && FindNodeByKey(data.Key) != null && !MakeNodeKeyUnique(nodedata))
                throw new InvalidOperationException("Found duplicate key '" + data.Key + "' for node data");
            InsertNode(nodedata);
        }

        public void RemoveNode(NodeType nodedata)
        {
            if (nodedata == null) return;
            DeleteNode(nodedata);
        }

        protected virtual void InsertNode(NodeType nodedata)
        {
            (_NodesSource as IList)?.Add(nodedata);
        }

        protected virtual void DeleteNode(NodeType nodedata)
        {
            (_NodesSource as IList)?.Remove(nodedata);
        }

        protected virtual bool MakeNodeKeyUnique(NodeType nodedata)
        {
            return false;
        }

        public NodeType GetGroupForNode(NodeType nodedata)
        {
            if (nodedata == null) return default(NodeType);
            NodeKey groupKey = FindGroupKeyForNode(nodedata);
            if (IsDefault(groupKey)) return default(NodeType);
            return FindNodeByKey(groupKey);
        }

        protected virtual NodeKey FindGroupKeyForNode(NodeType nodedata)
        {
            var data = NodeData(nodedata);
            return data is null ? default(NodeKey) : data.SubGraphKey;
        }

        /// <summary>Puts the node in the group with this key.</summary>
        public void SetGroupNodeKey(NodeType nodedata, NodeKey groupkey)
        {
            if (nodedata == null) return;
            ModifyGroupNodeKey(nodedata, groupkey);
        }

        protected virtual void ModifyGroupNodeKey(NodeType nodedata, NodeKey groupkey)
        {
            var data = NodeData(nodedata);
            if (data != null) data.SubGraphKey = groupkey;
        }

        #endregion

        #region Links

        public void AddLink(LinkType linkdata)
        {
            if (linkdata == null) return;
            if (Links.Contains(linkdata)) return;
            InsertLink(linkdata);
        }

        /// <summary>Makes a link between two nodes (InsertLink creates it) and returns it.</summary>
        public LinkType AddLink(NodeType fromdata, PortKey fromparam, NodeType todata, PortKey toparam)
        {
            return InsertLink(fromdata, fromparam, todata, toparam);
        }

        public void RemoveLink(LinkType linkdata)
        {
            if (linkdata == null) return;
            DeleteLink(linkdata);
        }

        public void RemoveLink(NodeType fromdata, PortKey fromparam, NodeType todata, PortKey toparam)
        {
            DeleteLink(fromdata, fromparam, todata, toparam);
        }

        protected virtual void InsertLink(LinkType linkdata)
        {
            (_LinksSource as IList)?.Add(linkdata);
        }

        protected virtual LinkType InsertLink(NodeType fromdata, PortKey fromparam, NodeType todata, PortKey toparam)
        {
            LinkType linkdata = Activator.CreateInstance<LinkType>();
            if (fromdata != null) ModifyLinkFromPort(linkdata, NodeData(fromdata).Key, fromparam);
            if (todata != null) ModifyLinkToPort(linkdata, NodeData(todata).Key, toparam);
            InsertLink(linkdata);
            return linkdata;
        }

        protected virtual void DeleteLink(LinkType linkdata)
        {
            (_LinksSource as IList)?.Remove(linkdata);
        }

        protected virtual void DeleteLink(NodeType fromdata, PortKey fromparam, NodeType todata, PortKey toparam)
        {
            NodeKey fromKey = fromdata == null ? default(NodeKey) : NodeData(fromdata).Key;
            NodeKey toKey = todata == null ? default(NodeKey) : NodeData(todata).Key;
            foreach (LinkType l in Links.ToList())
            {
                var data = LinkData(l);
                if (EqualityComparer<NodeKey>.Default.Equals(FindFromNodeKeyForLink(l), fromKey)
                    && EqualityComparer<NodeKey>.Default.Equals(FindToNodeKeyForLink(l), toKey)
                    && Equals(data.FromPort, fromparam) && Equals(data.ToPort, toparam))
                    DeleteLink(l);
            }
        }

        protected virtual NodeKey FindFromNodeKeyForLink(LinkType linkdata)
        {
            var data = LinkData(linkdata);
            return data is null ? default(NodeKey) : data.From;
        }

        protected virtual NodeKey FindToNodeKeyForLink(LinkType linkdata)
        {
            var data = LinkData(linkdata);
            return data is null ? default(NodeKey) : data.To;
        }

        /// <summary>The link whose label node is the given node.</summary>
        public LinkType GetLabeledLinkForNode(NodeType nodedata)
        {
            var node = NodeData(nodedata);
            if (node is null) return default(LinkType);
            foreach (LinkType l in Links)
            {
                var data = LinkData(l);
                if (data != null && !IsDefault(data.LabelNode) && EqualityComparer<NodeKey>.Default.Equals(data.LabelNode, node.Key))
                    return l;
            }
            return default(LinkType);
        }

        public void SetLinkFromPort(LinkType linkdata, NodeKey nodekey, PortKey portparam)
        {
            if (linkdata == null) return;
            ModifyLinkFromPort(linkdata, nodekey, portparam);
        }

        public void SetLinkToPort(LinkType linkdata, NodeKey nodekey, PortKey portparam)
        {
            if (linkdata == null) return;
            ModifyLinkToPort(linkdata, nodekey, portparam);
        }

        public void SetLinkLabelKey(LinkType linkdata, NodeKey labelkey)
        {
            if (linkdata == null) return;
            ModifyLinkLabelKey(linkdata, labelkey);
        }

        protected virtual void ModifyLinkFromPort(LinkType linkdata, NodeKey nodekey, PortKey portparam)
        {
            var data = LinkData(linkdata);
            if (data is null) return;
            data.From = nodekey;
            data.FromPort = portparam;
        }

        protected virtual void ModifyLinkToPort(LinkType linkdata, NodeKey nodekey, PortKey portparam)
        {
            var data = LinkData(linkdata);
            if (data is null) return;
            data.To = nodekey;
            data.ToPort = portparam;
        }

        protected virtual void ModifyLinkLabelKey(LinkType linkdata, NodeKey linklabelkey)
        {
            var data = LinkData(linkdata);
            if (data != null) data.LabelNode = linklabelkey;
        }

        #endregion

        /// <summary>
        /// A new model of the same class with this model's settings and empty node and link lists;
        /// the node data given in init, if any, are added to it.
        /// </summary>
        public virtual GraphLinksModel<NodeType, NodeKey, PortKey, LinkType> CreateInitializedCopy(IEnumerable init)
        {
            var copy = (GraphLinksModel<NodeType, NodeKey, PortKey, LinkType>)Activator.CreateInstance(GetType());
            copy.NodeKeyPath = NodeKeyPath;
            copy.NodeIsGroupPath = NodeIsGroupPath;
            copy.GroupNodePath = GroupNodePath;
            copy.LinkFromPath = LinkFromPath;
            copy.LinkToPath = LinkToPath;
            copy.LinkCategoryPath = LinkCategoryPath;
            copy.Modifiable = Modifiable;
            copy.ValidUnconnectedLinks = ValidUnconnectedLinks;
            copy.NodesSource = new System.Collections.ObjectModel.ObservableCollection<NodeType>();
            copy.LinksSource = new System.Collections.ObjectModel.ObservableCollection<LinkType>();
            if (init != null)
                foreach (NodeType n in init.OfType<NodeType>())
                    copy.AddNode(n);
            return copy;
        }

        /// <summary>Transactions group changes for undo; this model keeps no undo history.</summary>
        public bool StartTransaction(string tname)
        {
            return true;
        }

        public bool CommitTransaction(string tname)
        {
            return true;
        }

        private void HandleNodesChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            RaiseChanged(e, ModelChange.AddedNode, ModelChange.RemovedNode);
        }

        private void HandleLinksChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            RaiseChanged(e, ModelChange.AddedLink, ModelChange.RemovedLink);
        }

        /// <summary>
        /// In this stub, Changed is raised only when items are added to or removed from NodesSource
        /// or LinksSource. A property change on node or link data never reaches it. In GoXam, by
        /// contrast, the model also listens to data that implements INotifyPropertyChanged and
        /// raises Changed for those edits.
        /// </summary>
        private void RaiseChanged(NotifyCollectionChangedEventArgs e, ModelChange added, ModelChange removed)
        {
            if (e.OldItems != null)
                foreach (object item in e.OldItems)
                    Changed?.Invoke(this, new ModelChangedEventArgs(removed.ToString(), removed, item));
            if (e.NewItems != null)
                foreach (object item in e.NewItems)
                    Changed?.Invoke(this, new ModelChangedEventArgs(added.ToString(), added, item));
        }
    }
}
