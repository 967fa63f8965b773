// Stands in for MatrixLib: the items a matrix hands its view (MatrixItemBase, MatrixCellItem).
namespace MatrixLib.Matrix
{
    /// <summary>An item of a matrix shown by the view.</summary>
    public abstract class MatrixItemBase
    {
    }

    /// <summary>A cell of the matrix holding a value.</summary>
    public class MatrixCellItem : MatrixItemBase
    {
        public MatrixCellItem(object value)
        {
            Value = value;
        }

        public object Value { get; }
    }
}
