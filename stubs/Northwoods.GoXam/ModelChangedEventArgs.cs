// Stands in for Northwoods GoXam: the model's change notifications.
using System.ComponentModel;

namespace Northwoods.GoXam.Model
{
    public enum ModelChange
    {
        Property,
        AddedNode,
        RemovedNode,
        AddedLink,
        RemovedLink
    }

    /// <summary>What changed (Change) and the node or link data it concerns (Data).</summary>
    public class ModelChangedEventArgs : PropertyChangedEventArgs
    {
        public ModelChangedEventArgs(string propertyName, ModelChange change, object data) : base(propertyName)
        {
            Change = change;
            Data = data;
        }

        public ModelChange Change { get; }

        public object Data { get; }
    }

    public enum ValidUnconnectedLinks
    {
        None,
        Allowed
    }
}
