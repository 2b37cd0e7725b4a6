/*
 * Keeps chart series and the collection that ties them to a chart control. A series stores its
 * points in an untyped list. Each point points back to its series, so editing a point calls the
 * series' Refresh, which refreshes the owning chart. With no chart attached, every refresh does
 * nothing. The collection attaches or detaches each series' chart on add, insert and delete, and
 * keeps the chart's legend entries at the same indices as its own list. Its axis queries look only
 * at visible series, and a series with no points reports itself invisible, so the min/max helpers
 * that throw on an empty series are not reached from there.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;

namespace BxChartControlLibrary
{
    public enum Series_Type { Undefined, AsFound, AsLeft, SwitchAsFound, SwitchAsLeft };

    public class BxSeries : IDisposable
    {
        /// <summary>
        /// Entries are BxPoint instances or nulls added through AddPoint, InsertPoint or the
        /// indexer; the indexer casts them back.
        /// </summary>
        private ArrayList Values;
        private bool SeriesVisible;
        private Series_Type Type;
        private String Name;
        private bool Top_Axis;
        private bool Right_Axis;
        private Pen DrawPen;
        private BxChartControl Chart;
        /// <summary>
        /// Shared by all instances and only ever incremented, it numbers default names: the third
        /// series built in the process is named with 3.
        /// </summary>
        private static int SeriesInstanceCounter;
        private int Ticksize;

        internal void SetChart(BxChartControl chart)
        {
            Chart = chart;
        }

        /// <summary>
        /// Repaints only the chart's plotting panel. It is used for tick size, line width and dash
        /// style, while the other setters use Refresh for the whole control.
        /// </summary>
        internal void RefreshChart()
        {
            if (Chart != null)
                Chart.ChartPanel.Refresh();
        }

        internal void Refresh()
        {
            if (Chart != null)
                Chart.Refresh();
        }

        internal void RefreshLegend()
        {
            if (Chart != null)
                Chart.bxLegendControl.Refresh();
        }

        /// <summary>
        /// Counts null entries too, so it can exceed the number of drawable points.
        /// </summary>
        public int Count
        {
            get { return Values.Count; }
        }

        public void AddPoint(double x, double y)
        {
            Values.Add(new BxPoint(this, x, y));
            Refresh();
        }

        public void AddPoint(double x, double y, float error)
        {
            Values.Add(new BxPoint(this, x, y, error));
            Refresh();
        }

        public void AddPoint(DateTime datetime, double y)
        {
            Values.Add(new BxPoint(this, datetime, y, 0));
            Refresh();
        }

        public void AddPoint(DateTime datetime, double y, float error)
        {
            Values.Add(new BxPoint(this, datetime,y, error));
            Refresh();
        }

        public void AddPoint(double y, bool open)
        {
            Values.Add(new BxPoint(this, y, open));
            Refresh();
        }

        public void AddPoint(double y, bool open, float yError)
        {
            Values.Add(new BxPoint(this,y, open, yError));
            Refresh();
        }

        /// <summary>
        /// A null point is stored as is; the min/max scans below skip null entries.
        /// </summary>
        public void AddPoint(BxPoint point)
        {
            if(point!=null)
                point.SetSeries(this);
            Values.Add(point);
            Refresh();
        }

        /// <summary>
        /// ArrayList.Insert accepts an index from 0 to Count inclusive, so index == Count appends;
        /// any other index throws ArgumentOutOfRangeException.
        /// </summary>
        public void InsertPoint(int index, BxPoint point)
        {
            if (point != null)
                point.SetSeries(this);
            Values.Insert(index, point);
            Refresh();
        }
        public void DeletePoint(int index)
        {
            Values.RemoveAt(index);
            Refresh();
        }

        public void Clear()
        {
            Values.Clear();
            Refresh();
        }

        /// <summary>
        /// The setter attaches the assigned point to this series before storing it, so later edits
        /// to that point refresh this chart.
        /// </summary>
        public BxPoint this[int index]
        {
            get {
                return (BxPoint)Values[index];
            }
            set {
                if (value != null)
                    value.SetSeries(this);
                Values[index] = value;
                Refresh(); 
            }
        }

        public int TickSize
        {
            // An Undefined series always reports 1. The stored size, 8 by default, is kept and
            // returned again once SeriesType is set to anything else.
            get { if (Type == Series_Type.Undefined) return 1; return Ticksize; }
            set { if (Ticksize != value) { Ticksize = value; RefreshChart(); } }
        }

        public string SeriesName
        {
            get { return Name; }
            set
            {
                // The legend entry is looked up by the old name before Name is overwritten.
                // Reversing the order would search for the new name and miss the entry.
                // FindSeriesIndex returns the first match, so with duplicate names the first such
                // legend entry is renamed.
                if (Name != value)
                {
                    if (Chart != null)
                    {
                        int index = Chart.Series.FindSeriesIndex(Name);
                        Chart.bxLegendControl.SetText(index, value);
                    }   
                    Name = value;                   
                }                
            }
        }

        public Series_Type SeriesType
        {
            get { return Type; }
            set
            {
                if (Type != value)
                {
                    Type = value;
                    Refresh();
                }
            }
        }

        public bool TopAxis
        {
            get { return Top_Axis; }
            set
            {
                if (Top_Axis != value)
                {
                    Top_Axis = value;
                    Refresh();
                }
            }
        }

        public bool RightAxis
        {
            get { return Right_Axis; }
            set
            {
                if (Right_Axis != value)
                {
                    Right_Axis = value;
                    Refresh();
                }
            }
        }

        /// <summary>
        /// Changes the shared Pen in place, and PenStyle hands that same pen to drawing code, so
        /// the new colour applies to the next repaint.
        /// </summary>
        public Color LineColor
        {
            get { return DrawPen.Color; }
            set { if (DrawPen.Color != value) { DrawPen.Color = value; Refresh(); } }
        }

        public int LineWidth
        {
            // Pen width is a float, and the getter truncates it: a width of 2.7 reads as 2.
            get { return (int)DrawPen.Width; }
            set { if (DrawPen.Width != value) { DrawPen.Width = value; RefreshChart(); } }
        }

        public System.Drawing.Drawing2D.DashStyle LineStyle
        {
            get { return DrawPen.DashStyle; }
            set { if (DrawPen.DashStyle != value) { DrawPen.DashStyle = value; RefreshChart(); } }
        }

        internal Pen PenStyle
        {
            get { return DrawPen; }
        }

        public bool Visible
        {
            // An empty series reads as invisible whatever the stored flag is. It becomes visible
            // again as soon as a point is added, with no call to this setter.
            get { if (Values.Count < 1) return false; return SeriesVisible; }
            set { if (SeriesVisible != value) { SeriesVisible = value;Refresh(); } }
        }

        /// <summary>
        /// Throws when the list is empty and skips null entries. If every entry is null, the
        /// starting value double.MaxValue is returned unchanged.
        /// </summary>
        public Double GetSeriesMinX()
        {
            if(Values.Count<1)
                throw new Exception("BxSeries: No points exist on series");
            double min = double.MaxValue;
            for (int i = 0; i < Values.Count; i++)
            {
                if (this[i] != null && this[i].X < min)
                    min = this[i].X;
            }
            return min;
        }

        /// <summary>
        /// Mirrors GetSeriesMinX. If all entries are null, it returns double.MinValue.
        /// </summary>
        public double GetSeriesMaxX()
        {

            if (Values.Count < 1)
                throw new Exception("BxSeries: No points exist on series");
            double Max = double.MinValue;
            for (int i = 0; i < Values.Count; i++)
            {
                if (this[i] != null && this[i].X > Max)
                    Max = this[i].X;
            }
            return Max;
        }

        public double GetSeriesMinY()
        {

            if (Values.Count < 1)
                throw new Exception("BxSeries: No points exist on series");
            double min = double.MaxValue;
            for (int i = 0; i < Values.Count; i++)
            {
                if (this[i] != null && this[i].Y < min)
                    min = this[i].Y;
            }
            return min;
        }

        public double GetSeriesMaxY()
        {

            if (Values.Count < 1)
                throw new Exception("BxSeries: No points exist on series");
            double Max = double.MinValue;
            for (int i = 0; i < Values.Count; i++)
            {
                if (this[i] != null && this[i].Y > Max)
                    Max = this[i].Y;
            }
            return Max;
        }

        /// <summary>
        /// Chooses the top axis when the series is bound to it, otherwise the bottom axis. On a
        /// time/date axis the value is read as DateTime ticks, with any fraction dropped, and is
        /// formatted with that axis' format string. With no chart, plain ToString is used.
        /// </summary>
        public string GetHorizontalFormattedText(double val)
        {
            if (Chart == null)
                return val.ToString();
            if (Top_Axis)
            {
                if (Chart.TopAxisControl.TimeDateAxis)
                {
                    DateTime date = new DateTime((long)val);
                    return date.ToString(Chart.TopAxisControl.FormatString);
                }
                return val.ToString(Chart.TopAxisControl.FormatString);
            }
            if (Chart.BottomAxisControl.TimeDateAxis)
            {
                DateTime date = new DateTime((long)val);
                return date.ToString(Chart.BottomAxisControl.FormatString);
            }
            return val.ToString(Chart.BottomAxisControl.FormatString);
        }

        /// <summary>
        /// Same selection as the horizontal version, between the right and left axes, for Y values.
        /// </summary>
        public string GetVerticalFormattedText(double val)
        {
            if (Chart == null)
                return val.ToString();
            if (Right_Axis)
            {
                if (Chart.RightAxisControl.TimeDateAxis)
                {
                    DateTime date = new DateTime((long)val);
                    return date.ToString(Chart.RightAxisControl.FormatString);
                }
                return val.ToString(Chart.RightAxisControl.FormatString);
            }
            if (Chart.LeftAxisControl.TimeDateAxis)
            {
                DateTime date = new DateTime((long)val);
                return date.ToString(Chart.LeftAxisControl.FormatString);
            }
            return val.ToString(Chart.LeftAxisControl.FormatString);
        }

        public BxSeries()
        {
            // The counter is incremented before the name is built, so the first series ever
            // created gets number 1.
            SeriesInstanceCounter++;
            Chart = null;
            Name = "Series "+SeriesInstanceCounter.ToString();
            Type = Series_Type.Undefined;
            Top_Axis = false;
            Right_Axis = false;
            Values = new ArrayList();
            Values.Clear();
            SeriesVisible = true;
            DrawPen = new Pen(Color.Black, 1);
            Ticksize = 8;
        }
        /// <summary>
        /// Built already attached to a chart; its default name starts with a lowercase "series",
        /// unlike the public constructor's.
        /// </summary>
        internal BxSeries(BxChartControl chart)
        {
            SeriesInstanceCounter++;
            Chart = chart;
            Name = "series " + SeriesInstanceCounter.ToString();
            Type = Series_Type.Undefined;
            Top_Axis = false;
            Right_Axis = false;
            Values = new ArrayList();
            Values.Clear();
            SeriesVisible = true;
            DrawPen = new Pen(Color.Black, 1);
            Ticksize = 8;
        }

        /// <summary>
        /// Releases only the pen. The point list and the chart link are left as they are.
        /// </summary>
        public void Dispose()
        {
            if (DrawPen != null)
                DrawPen.Dispose();
        }
    }
    /// <summary>
    /// Its list order must match the chart legend's order, because legend entries are added,
    /// inserted and removed by the same indices.
    /// </summary>
    public class BxSeriesCollection : IDisposable
    {
        private ArrayList Values;
        private BxChartControl Chart;

        internal void Refresh()
        {
            if (Chart != null)
                Chart.Refresh();
        }

        /// <summary>
        /// Linear scan using string equality (ordinal, case-sensitive); returns -1 when no series
        /// has that name.
        /// </summary>
        public int FindSeriesIndex(string name)
        {
            for (int i = 0; i < SeriesCount; i++)
            {
                if (name == this[i].SeriesName)
                    return i;
            }
            return -1;
        }

        public int SeriesCount
        {
            get { return Values.Count; }
        }
        public BxSeries this[int index]
        {
            get
            {
                return (BxSeries)Values[index];
            }

        }

        /// <summary>
        /// Needs a non-null chart, because the legend is written directly. Returns the index from
        /// ArrayList.Add, which is the previous count: 0 for the first series.
        /// </summary>
        public int AddSeries(BxSeries series)
        {
            series.SetChart(Chart);
            int res = Values.Add(series);
            Chart.bxLegendControl.Add(series.SeriesName, series.LineColor);
            Refresh();
            return res;
        }

        /// <summary>
        /// Detaches the series before disposing it, so nothing it does later reaches this chart.
        /// The legend entry is removed while the indices of both lists still match. The caller's
        /// reference to the removed series then holds a disposed pen.
        /// </summary>
        public void DeleteSeries(int index)
        {
            BxSeries series = this[index];
            series.SetChart(null);
            Chart.bxLegendControl.Remove(index);
            Values.RemoveAt(index);
            series.Dispose();
            Refresh();
        }

        public void InsertSeries(int index, BxSeries series)
        {
            series.SetChart(Chart);
            Values.Insert(index, series);
            Chart.bxLegendControl.Insert(index, series.SeriesName, series.LineColor);
            Refresh();
        }

        /// <summary>
        /// Detaches and disposes every series, then empties the list and the legend and refreshes
        /// once.
        /// </summary>
        public void DeleteAll()
        {
            for (int i = 0; i < Values.Count; i++)
            {
                this[i].SetChart(null);
                this[i].Dispose();
            }
            Values.Clear();
            Chart.bxLegendControl.Clear();
            Refresh();
        }

        /// <summary>
        /// Any visible series not bound to the top axis counts toward the bottom axis.
        /// </summary>
        public bool IsBottomAxisVisible()
        {
            for (int i = 0; i < Values.Count; i++)
            {
                if (!this[i].TopAxis && this[i].Visible)
                    return true;
            }
            return false;
        }

        public bool IsTopAxisVisible()
        {
            for (int i = 0; i < Values.Count; i++)
            {
                if (this[i].TopAxis && this[i].Visible)
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Any visible series not bound to the right axis counts toward the left axis.
        /// </summary>
        public bool IsLeftAxisVisible()
        {
            for (int i = 0; i < Values.Count; i++)
            {
                if (!this[i].RightAxis && this[i].Visible)
                    return true;
            }
            return false;
        }

        public bool IsRightAxisVisible()
        {
            for (int i = 0; i < Values.Count; i++)
            {
                if (this[i].RightAxis && this[i].Visible)
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Series with no points are left out, since Visible is false for them.
        /// </summary>
        public int HowManySeriesIsVisible()
        {
            int res = 0;
            for (int i = 0; i < Values.Count; i++)
            {
                if (this[i].Visible)
                    res++;
            }
            return res;
        }

        /// <summary>
        /// Only visible series of that type count, so an empty or hidden switch series gives false.
        /// </summary>
        public bool IsSwitchAsFoundSeriesInCollection()
        {
            for (int i = 0; i < Values.Count; i++)
            {
                if (this[i].SeriesType == Series_Type.SwitchAsFound && this[i].Visible)
                    return true;
            }
            return false;
        }
        public bool IsSwitchAsLeftSeriesInCollection()
        {
            for (int i = 0; i < Values.Count; i++)
            {
                if (this[i].SeriesType == Series_Type.SwitchAsLeft && this[i].Visible)
                    return true;
            }
            return false;
        }
        /// <summary>
        /// Left and Right merge the Y ranges of the matching visible series, and Top and Bottom
        /// merge X ranges. For example, two visible left-axis series with Y in [1,5] and [-2,3]
        /// give Min -2 and Max 5.
        /// </summary>
        public MinMaxValues GetAxisMinMaxValues(AxisType type)
        {
            MinMaxValues res;
            res.Min = double.MaxValue;
            res.Max = double.MinValue;

            for (int i = 0; i < Values.Count; i++)
            {
                if (this[i].Visible)
                {

                    switch (type)
                    {
                        case AxisType.Left:
                            if (this[i].RightAxis == false && this[i].Visible)
                            {
                                if (this[i].GetSeriesMinY() < res.Min)
                                    res.Min = this[i].GetSeriesMinY();
                                if (this[i].GetSeriesMaxY() > res.Max)
                                    res.Max = this[i].GetSeriesMaxY();
                            }
                            break;
                        case AxisType.Right:
                            if (this[i].RightAxis == true && this[i].Visible)
                            {
                                if (this[i].GetSeriesMinY() < res.Min)
                                    res.Min = this[i].GetSeriesMinY();
                                if (this[i].GetSeriesMaxY() > res.Max)
                                    res.Max = this[i].GetSeriesMaxY();
                            }
                            break;
                        case AxisType.Top:
                            if (this[i].TopAxis == true && this[i].Visible)
                            {
                                if (this[i].GetSeriesMinX() < res.Min)
                                    res.Min = this[i].GetSeriesMinX();
                                if (this[i].GetSeriesMaxX() > res.Max)
                                    res.Max = this[i].GetSeriesMaxX();
                            }
                            break;
                        case AxisType.Bottom:
                            if (this[i].TopAxis == false && this[i].Visible)
                            {
                                if (this[i].GetSeriesMinX() < res.Min)
                                    res.Min = this[i].GetSeriesMinX();
                                if (this[i].GetSeriesMaxX() > res.Max)
                                    res.Max = this[i].GetSeriesMaxX();
                            }
                            break;
                    }
                }
            }
            // The sentinels survive when no visible series matches the axis, or when every
            // matching point is null; both bounds then become 0.
            if (res.Min == double.MaxValue)
                res.Min = 0;
            if (res.Max == double.MinValue)
                res.Max = 0;
            return res;
        }

        /// <summary>
        /// The chart must not be null if series are to be added, inserted or deleted, since those
        /// methods write to its legend.
        /// </summary>
        public BxSeriesCollection(BxChartControl chart)
        {
            Chart = chart;
            Values = new ArrayList();
            Values.Clear();
        }
        /// <summary>
        /// Goes through DeleteAll, so every series' pen is disposed and the legend is emptied.
        /// </summary>
        public void Dispose()
        {
            DeleteAll();
        }
    }
}
