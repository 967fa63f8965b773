// Stands in for Northwoods GoXam: GraphLinksModelLinkData, the link data that GraphLinksModel holds.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Xml.Linq;

namespace Northwoods.GoXam.Model
{
    /// <summary>
    /// Link data: its ends (From, To and their ports), the label node, the route points, a text
    /// and a category. Each property raises PropertyChanged when its value changes.
    /// </summary>
    public class GraphLinksModelLinkData<NodeKey, PortKey> : INotifyPropertyChanged, ICloneable
    {
        private NodeKey _From;
        private NodeKey _To;
        private PortKey _FromPort;
        private PortKey _ToPort;
        private NodeKey _LabelNode;
        private IEnumerable<Point> _Points;
        private string _Text = "";
        private string _Category = "";

        public event PropertyChangedEventHandler PropertyChanged;

        public NodeKey From
        {
            get { return _From; }
            set { if (!Equals(_From, value)) { var old = _From; _From = value; RaisePropertyChanged("From", old, value); } }
        }

        public NodeKey To
        {
            get { return _To; }
            set { if (!Equals(_To, value)) { var old = _To; _To = value; RaisePropertyChanged("To", old, value); } }
        }

        public PortKey FromPort
        {
            get { return _FromPort; }
            set { if (!Equals(_FromPort, value)) { var old = _FromPort; _FromPort = value; RaisePropertyChanged("FromPort", old, value); } }
        }

        public PortKey ToPort
        {
            get { return _ToPort; }
            set { if (!Equals(_ToPort, value)) { var old = _ToPort; _ToPort = value; RaisePropertyChanged("ToPort", old, value); } }
        }

        public NodeKey LabelNode
        {
            get { return _LabelNode; }
            set { if (!Equals(_LabelNode, value)) { var old = _LabelNode; _LabelNode = value; RaisePropertyChanged("LabelNode", old, value); } }
        }

        public IEnumerable<Point> Points
        {
            get { return _Points; }
            set { if (!ReferenceEquals(_Points, value)) { var old = _Points; _Points = value; RaisePropertyChanged("Points", old, value); } }
        }

        public string Text
        {
            get { return _Text; }
            set { if (_Text != value) { var old = _Text; _Text = value; RaisePropertyChanged("Text", old, value); } }
        }

        public string Category
        {
            get { return _Category; }
            set { if (_Category != value) { var old = _Category; _Category = value; RaisePropertyChanged("Category", old, value); } }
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
            var copy = (GraphLinksModelLinkData<NodeKey, PortKey>)MemberwiseClone();
            copy.PropertyChanged = null;
            return copy;
        }

        public virtual XElement MakeXElement(XName n)
        {
            var e = new XElement(n);
            e.SetAttributeValue("From", DataText.Write(_From));
            e.SetAttributeValue("To", DataText.Write(_To));
            e.SetAttributeValue("FromPort", DataText.Write(_FromPort));
            e.SetAttributeValue("ToPort", DataText.Write(_ToPort));
            e.SetAttributeValue("LabelNode", DataText.Write(_LabelNode));
            e.SetAttributeValue("Category", _Category);
            e.SetAttributeValue("Text", _Text);
            if (_Points != null)
                e.SetAttributeValue("Points", string.Join(" ", _Points.Select(p => DataText.Write(p))));
            return e;
        }

        public virtual void LoadFromXElement(XElement e)
        {
            if (e.Attribute("From") != null) From = DataText.Read<NodeKey>((string)e.Attribute("From"));
            if (e.Attribute("To") != null) To = DataText.Read<NodeKey>((string)e.Attribute("To"));
            if (e.Attribute("FromPort") != null) FromPort = DataText.Read<PortKey>((string)e.Attribute("FromPort"));
            if (e.Attribute("ToPort") != null) ToPort = DataText.Read<PortKey>((string)e.Attribute("ToPort"));
            if (e.Attribute("LabelNode") != null) LabelNode = DataText.Read<NodeKey>((string)e.Attribute("LabelNode"));
            if (e.Attribute("Category") != null) Category = (string)e.Attribute("Category");
            if (e.Attribute("Text") != null) Text = (string)e.Attribute("Text");
            if (e.Attribute("Points") != null)
            {
                var numbers = ((string)e.Attribute("Points")).Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
                var points = new List<Point>();
                for (int i = 0; i + 1 < numbers.Length; i += 2)
                    points.Add(DataText.Read<Point>(numbers[i] + " " + numbers[i + 1]));
                Points = points;
            }
        }
    }
}
