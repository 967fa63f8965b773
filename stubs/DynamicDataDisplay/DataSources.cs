// Stands in for DynamicDataDisplay: point data sources built over a sequence of items.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;

namespace Microsoft.Research.DynamicDataDisplay.DataSources
{
    public interface IPointDataSource
    {
        IEnumerable<Point> GetPoints();
    }

    /// <summary>Points read from each item through the X and Y mappings.</summary>
    public class EnumerableDataSource<T> : IPointDataSource
    {
        private readonly IEnumerable<T> _Data;
        private Func<T, double> _XMapping;
        private Func<T, double> _YMapping;

        public EnumerableDataSource(IEnumerable<T> data)
        {
            _Data = data ?? throw new ArgumentNullException(nameof(data));
        }

        public void SetXMapping(Func<T, double> mapping)
        {
            _XMapping = mapping;
        }

        public void SetYMapping(Func<T, double> mapping)
        {
            _YMapping = mapping;
        }

        public IEnumerable<Point> GetPoints()
        {
            if (_XMapping == null || _YMapping == null) return Enumerable.Empty<Point>();
            return _Data.Select(item => new Point(_XMapping(item), _YMapping(item))).ToList();
        }
    }
}
