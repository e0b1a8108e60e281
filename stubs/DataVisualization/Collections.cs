// Stand-in for the WinForms chart library (System.Windows.Forms.DataVisualization), written from the program's
// callers, because Mono's own is not implemented: the collections of a chart. Each holds what it is given, finds
// its elements by name, and has the chart drawn again when it changes.
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;

namespace System.Windows.Forms.DataVisualization.Charting
{
    /// <summary>A chart element that has a name and belongs to a chart.</summary>
    public abstract class ChartNamedElement
    {
        public virtual string Name { get; set; } = string.Empty;
        internal Chart Chart { get; set; }
        internal void Redraw() => Chart?.Invalidate();
    }

    /// <summary>The named elements of a chart (series, areas, legends, titles, annotations), looked up by name or index.</summary>
    public class ChartNamedElementCollection<T> : Collection<T> where T : ChartNamedElement
    {
        private readonly Chart chart;
        private readonly string prefix;

        internal ChartNamedElementCollection(Chart chart, string prefix)
        {
            this.chart = chart;
            this.prefix = prefix;
        }

        public T this[string name]
        {
            get
            {
                var found = FindByName(name);
                if (found == null) throw new ArgumentException($"No element named '{name}' in the chart's {prefix} collection.", nameof(name));
                return found;
            }
        }

        internal T FindByName(string name) => this.FirstOrDefault(e => e.Name == name);

        public int IndexOf(string name) => this.ToList().FindIndex(e => e.Name == name);

        protected override void InsertItem(int index, T item)
        {
            if (string.IsNullOrEmpty(item.Name))
            {
                int n = Count + 1;
                while (FindByName(prefix + n) != null) n++;
                item.Name = prefix + n;
            }
            item.Chart = chart;
            base.InsertItem(index, item);
            chart?.Invalidate();
        }

        protected override void SetItem(int index, T item)
        {
            item.Chart = chart;
            base.SetItem(index, item);
            chart?.Invalidate();
        }

        protected override void RemoveItem(int index)
        {
            base.RemoveItem(index);
            chart?.Invalidate();
        }

        protected override void ClearItems()
        {
            base.ClearItems();
            chart?.Invalidate();
        }
    }

    /// <summary>The points of a series.</summary>
    public class DataPointCollection : Collection<DataPoint>
    {
        private readonly Series series;

        internal DataPointCollection(Series series) { this.series = series; }

        /// <summary>Adds a point at (x, y) and returns its index.</summary>
        public int AddXY(double xValue, double yValue)
        {
            Add(new DataPoint(xValue, yValue));
            return Count - 1;
        }

        protected override void InsertItem(int index, DataPoint item)
        {
            item.Series = series;
            base.InsertItem(index, item);
            series.Redraw();
        }

        protected override void SetItem(int index, DataPoint item)
        {
            item.Series = series;
            base.SetItem(index, item);
            series.Redraw();
        }

        protected override void RemoveItem(int index)
        {
            base.RemoveItem(index);
            series.Redraw();
        }

        protected override void ClearItems()
        {
            base.ClearItems();
            series.Redraw();
        }
    }
}
