// Stand-in for DevExpress.XtraCharts, a renderer: the chart keeps what the code sets on it and
// draws nothing.
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraCharts
{
    /// <summary>A bordered, empty area in place of the chart.</summary>
    public class ChartControl : Panel
    {
        public ChartControl()
        {
            // Only a border is drawn here, whereas the DevExpress ChartControl renders the
            // diagram, series and titles set on it; this panel just holds them as properties.
            BorderStyle = BorderStyle.FixedSingle;
            Series = new SeriesCollection();
            Titles = new List<ChartTitle>();
            SmallChartText = new SmallChartText();
        }

        public object DataSource { get; set; }
        public Diagram Diagram { get; set; }
        public SeriesCollection Series { get; private set; }
        public List<ChartTitle> Titles { get; private set; }
        public SmallChartText SmallChartText { get; private set; }
    }

    public class ChartTitle { public string Text { get; set; } }

    public class SmallChartText { public string Text { get; set; } }

    public class SeriesCollection : List<Series>
    {
        public Series this[string name] { get { return Find(s => s.Name == name); } }
    }

    public class Series
    {
        public Series()
        {
            ValueDataMembers = new ValueDataMemberCollection();
            Visible = true;
            CheckedInLegend = true;
        }

        public string Name { get; set; }
        public SeriesViewBase View { get; set; }
        public bool Visible { get; set; }
        public object DataSource { get; set; }
        public string ArgumentDataMember { get; set; }
        public ValueDataMemberCollection ValueDataMembers { get; private set; }
        public bool CheckedInLegend { get; set; }
    }

    /// <summary>The data members of a series' values; AddRange replaces the ones held.</summary>
    public class ValueDataMemberCollection : List<string>
    {
        public new void AddRange(IEnumerable<string> members)
        {
            Clear();
            base.AddRange(members);
        }
    }

    public abstract class SeriesViewBase { public Color Color { get; set; } }

    public class PointSeriesView : SeriesViewBase
    {
        public PointSeriesView() { PointMarkerOptions = new Marker(); }

        public SimpleMarker PointMarkerOptions { get; private set; }
    }

    public enum MarkerKind { Circle, Cross }

    public class SimpleMarker { public MarkerKind Kind { get; set; } }

    public class Marker : SimpleMarker
    {
        public Color Color { get; set; }
        public Color BorderColor { get; set; }
    }

    public abstract class Diagram { }

    public class XYDiagram : Diagram
    {
        public XYDiagram() { AxisY = new AxisY(); }

        public AxisY AxisY { get; private set; }
    }

    public class AxisY
    {
        public AxisY() { ConstantLines = new List<ConstantLine>(); }

        public List<ConstantLine> ConstantLines { get; private set; }
    }

    public class ConstantLine
    {
        public string Name { get; set; }
        public object AxisValue { get; set; }
        public bool Visible { get; set; }
        public bool ShowInLegend { get; set; }
        public string LegendText { get; set; }
        public bool ShowBehind { get; set; }
        public Color Color { get; set; }
    }
}
