// Stands in for DynamicDataDisplay: axes, ranges, tick providers and label providers.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Windows.Controls;

namespace Microsoft.Research.DynamicDataDisplay.Charts
{
    public struct Range<T>
    {
        public Range(T min, T max)
        {
            Min = min;
            Max = max;
        }

        public T Min { get; }

        public T Max { get; }
    }

    public enum AxisPlacement
    {
        Left,
        Right,
        Top,
        Bottom
    }

    /// <summary>An axis of a plotter; each axis kind accepts only some placements.</summary>
    public abstract class GeneralAxis : ContentControl
    {
        private AxisPlacement _Placement;

        public AxisPlacement Placement
        {
            get { return _Placement; }
            set
            {
                ValidatePlacement(value);
                _Placement = value;
            }
        }

        protected virtual void ValidatePlacement(AxisPlacement newPlacement)
        {
        }
    }

    public abstract class AxisBase<T> : GeneralAxis
    {
    }

    /// <summary>The ticks of a range: their values.</summary>
    public interface ITicksInfo<T>
    {
        T[] Ticks { get; }
    }

    public interface ITicksProvider<T>
    {
        event EventHandler Changed;

        ITicksInfo<T> GetTicks(Range<T> range, int ticksCount);

        int DecreaseTickCount(int ticksCount);

        int IncreaseTickCount(int ticksCount);

        ITicksProvider<T> MinorProvider { get; }

        ITicksProvider<T> MayorProvider { get; }
    }

    internal class TicksInfo<T> : ITicksInfo<T>
    {
        public T[] Ticks { get; set; }
    }

    /// <summary>Ticks at a round step (1, 2 or 5 times a power of ten) giving about ticksCount ticks.</summary>
    public class NumericTicksProvider : ITicksProvider<double>
    {
        /// <summary>This provider has no settings, so its ticks never change.</summary>
        public event EventHandler Changed
        {
            add { }
            remove { }
        }

        public ITicksInfo<double> GetTicks(Range<double> range, int ticksCount)
        {
            double span = range.Max - range.Min;
            if (!(span > 0) || ticksCount < 1)
                return new TicksInfo<double> { Ticks = new[] { range.Min } };
            double raw = span / ticksCount;
            double power = Math.Pow(10, Math.Floor(Math.Log10(raw)));
            double step = raw / power <= 1 ? power : raw / power <= 2 ? 2 * power : raw / power <= 5 ? 5 * power : 10 * power;
            var ticks = new List<double>();
            for (double t = Math.Ceiling(range.Min / step) * step; t <= range.Max + step * 1e-9; t += step)
                ticks.Add(Math.Round(t / step) * step);
            return new TicksInfo<double> { Ticks = ticks.ToArray() };
        }

        public int DecreaseTickCount(int ticksCount)
        {
            return Math.Max(1, ticksCount / 2);
        }

        public int IncreaseTickCount(int ticksCount)
        {
            return ticksCount * 2;
        }

        public ITicksProvider<double> MinorProvider
        {
            get { return null; }
        }

        public ITicksProvider<double> MayorProvider
        {
            get { return null; }
        }
    }

    /// <summary>Turns tick values into label text.</summary>
    public abstract class LabelProviderBase<T>
    {
        public abstract string GetLabelText(T value);
    }

    /// <summary>An axis: its range, its ticks and the labels written at them.</summary>
    public class AxisControl<T> : ContentControl
    {
        public LabelProviderBase<T> LabelProvider { get; set; }

        public ITicksProvider<T> TicksProvider { get; set; }

        public Func<T, double> ConvertToDouble { get; set; }

        public Range<T> Range { get; set; }
    }
}

namespace Microsoft.Research.DynamicDataDisplay.Charts.Axes
{
    /// <summary>Labels in exponent notation (1.5E+03) outside 0.001 to 10000, plain inside.</summary>
    public class ExponentialLabelProvider : LabelProviderBase<double>
    {
        public override string GetLabelText(double value)
        {
            double a = Math.Abs(value);
            if (a != 0 && (a < 1e-3 || a >= 1e4))
                return value.ToString("0.##E+00", CultureInfo.CurrentCulture);
            return value.ToString("G6", CultureInfo.CurrentCulture);
        }
    }
}
