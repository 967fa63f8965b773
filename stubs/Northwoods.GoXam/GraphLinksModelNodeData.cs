// Stands in for Northwoods GoXam: GraphLinksModelNodeData, the node data that GraphLinksModel holds.
using System;
using System.ComponentModel;
using System.Globalization;
using System.Windows;
using System.Xml.Linq;

namespace Northwoods.GoXam.Model
{
    /// <summary>
    /// Node data: each property raises PropertyChanged (a ModelChangedEventArgs) when its value
    /// changes. Category and Text start empty, Location undefined (NaN, NaN).
    /// </summary>
    public class GraphLinksModelNodeData<NodeKey> : INotifyPropertyChanged, ICloneable
    {
        private NodeKey _Key;
        private string _Category = "";
        private Point _Location = new Point(double.NaN, double.NaN);
        private bool _IsLinkLabel;
        private bool _IsSubGraph;
        private bool _IsSubGraphExpanded = true;
        private bool _WasSubGraphExpanded;
        private NodeKey _SubGraphKey;
        private string _Text = "";

        public event PropertyChangedEventHandler PropertyChanged;

        public NodeKey Key
        {
            get { return _Key; }
            set { if (!Equals(_Key, value)) { var old = _Key; _Key = value; RaisePropertyChanged("Key", old, value); } }
        }

        public string Category
        {
            get { return _Category; }
            set { if (_Category != value) { var old = _Category; _Category = value; RaisePropertyChanged("Category", old, value); } }
        }

        public Point Location
        {
            get { return _Location; }
            set { if (!_Location.Equals(value)) { var old = _Location; _Location = value; RaisePropertyChanged("Location", old, value); } }
        }

        public bool IsLinkLabel
        {
            get { return _IsLinkLabel; }
            set { if (_IsLinkLabel != value) { _IsLinkLabel = value; RaisePropertyChanged("IsLinkLabel", !value, value); } }
        }

        public bool IsSubGraph
        {
            get { return _IsSubGraph; }
            set { if (_IsSubGraph != value) { _IsSubGraph = value; RaisePropertyChanged("IsSubGraph", !value, value); } }
        }

        public bool IsSubGraphExpanded
        {
            get { return _IsSubGraphExpanded; }
            set { if (_IsSubGraphExpanded != value) { _IsSubGraphExpanded = value; RaisePropertyChanged("IsSubGraphExpanded", !value, value); } }
        }

        public bool WasSubGraphExpanded
        {
            get { return _WasSubGraphExpanded; }
            set { if (_WasSubGraphExpanded != value) { _WasSubGraphExpanded = value; RaisePropertyChanged("WasSubGraphExpanded", !value, value); } }
        }

        public NodeKey SubGraphKey
        {
            get { return _SubGraphKey; }
            set { if (!Equals(_SubGraphKey, value)) { var old = _SubGraphKey; _SubGraphKey = value; RaisePropertyChanged("SubGraphKey", old, value); } }
        }

        public string Text
        {
            get { return _Text; }
            set { if (_Text != value) { var old = _Text; _Text = value; RaisePropertyChanged("Text", old, value); } }
        }

        /// <summary>
        /// This stub drops oldval and newval, so the event carries only the property name and the
        /// data. In GoXam, by contrast, RaisePropertyChanged puts both values into the
        /// ModelChangedEventArgs so that the change can be undone.
        /// </summary>
        protected void RaisePropertyChanged(string pname, object oldval, object newval)
        {
            OnPropertyChanged(new ModelChangedEventArgs(pname, ModelChange.Property, this));
        }

        public virtual void OnPropertyChanged(ModelChangedEventArgs e)
        {
            PropertyChanged?.Invoke(this, e);
        }

        /// <summary>A shallow copy with no PropertyChanged listeners.</summary>
        public virtual object Clone()
        {
            var copy = (GraphLinksModelNodeData<NodeKey>)MemberwiseClone();
            copy.PropertyChanged = null;
            return copy;
        }

        public virtual XElement MakeXElement(XName n)
        {
            var e = new XElement(n);
            e.SetAttributeValue("Key", DataText.Write(_Key));
            e.SetAttributeValue("Category", _Category);
            e.SetAttributeValue("Location", DataText.Write(_Location));
            e.SetAttributeValue("IsLinkLabel", _IsLinkLabel);
            e.SetAttributeValue("IsSubGraph", _IsSubGraph);
            e.SetAttributeValue("IsSubGraphExpanded", _IsSubGraphExpanded);
            e.SetAttributeValue("WasSubGraphExpanded", _WasSubGraphExpanded);
            e.SetAttributeValue("SubGraphKey", DataText.Write(_SubGraphKey));
            e.SetAttributeValue("Text", _Text);
            return e;
        }

        public virtual void LoadFromXElement(XElement e)
        {
            if (e.Attribute("Key") != null) Key = DataText.Read<NodeKey>((string)e.Attribute("Key"));
            if (e.Attribute("Category") != null) Category = (string)e.Attribute("Category");
            if (e.Attribute("Location") != null) Location = DataText.Read<Point>((string)e.Attribute("Location"));
            if (e.Attribute("IsLinkLabel") != null) IsLinkLabel = (bool)e.Attribute("IsLinkLabel");
            if (e.Attribute("IsSubGraph") != null) IsSubGraph = (bool)e.Attribute("IsSubGraph");
            if (e.Attribute("IsSubGraphExpanded") != null) IsSubGraphExpanded = (bool)e.Attribute("IsSubGraphExpanded");
            if (e.Attribute("WasSubGraphExpanded") != null) WasSubGraphExpanded = (bool)e.Attribute("WasSubGraphExpanded");
            if (e.Attribute("SubGraphKey") != null) SubGraphKey = DataText.Read<NodeKey>((string)e.Attribute("SubGraphKey"));
            if (e.Attribute("Text") != null) Text = (string)e.Attribute("Text");
        }
    }

    /// <summary>Invariant text form of keys and points in the XML of node and link data.</summary>
    internal static class DataText
    {
        public static string Write(object value)
        {
            if (value is null) return "";
            if (value is Point p) return p.X.ToString("R", CultureInfo.InvariantCulture) + " " + p.Y.ToString("R", CultureInfo.InvariantCulture);
            return TypeDescriptor.GetConverter(value.GetType()).ConvertToInvariantString(value);
        }

        public static T Read<T>(string text)
        {
            if (string.IsNullOrEmpty(text)) return default(T);
            if (typeof(T) == typeof(Point))
            {
                var parts = text.Split(' ');
                return (T)(object)new Point(double.Parse(parts[0], CultureInfo.InvariantCulture), double.Parse(parts[1], CultureInfo.InvariantCulture));
            }
            return (T)TypeDescriptor.GetConverter(typeof(T)).ConvertFromInvariantString(text);
        }
    }
}
