/*
 * Holds one chart point, with an X and a Y value, a relative error on Y and an open/closed switch
 * flag. The X value doubles as a DateTime tick count. Each setter changes its field only when the
 * new value differs, and then asks the owning series to refresh its chart. A point that has no
 * series yet changes silently. Every constructor sets xPlacement and yPlacement to -1.
 */
using System;

namespace BxChartControlLibrary
{
    public class BxPoint 
    {
        /// <summary>
        /// Owning series, set by the internal constructors or by SetSeries when the series adds,
        /// inserts or indexes this point; null until then.
        /// </summary>
        private BxSeries Series;

        private double xValue;
        private double yValue;
        private float YValueRelativeError;
        private bool switchOpen;

        private void Refresh()
        {
            if(Series!=null)
                Series.Refresh();
        }

        internal void SetSeries(BxSeries series)
        {
            Series = series;
        }

        public double X
        {
            get { return xValue; }
            set { if (xValue != value) { xValue = value; Refresh(); } }
        }
        
        public double Y
        {
            get { return yValue; }
            set { if (yValue != value) { yValue = value; Refresh(); } }
        }
        public float RelativeError
        {
            get { return YValueRelativeError; }
            set { if (YValueRelativeError != value) { YValueRelativeError = value; Refresh(); } }
        }
        public bool SwitchOpen
        {
            get { return switchOpen; }
            set { if (switchOpen != value) { switchOpen = value; Refresh(); } }
        }
        /// <summary>
        /// Reads X as ticks, and the long cast drops any fraction: X = 1234.9 gives a DateTime of
        /// 1234 ticks. An X that is negative or beyond the DateTime range makes the getter throw.
        /// </summary>
        public DateTime DateTime
        {
            get { return new DateTime((long)X); }
            // The assignment to X already refreshes the series when the value changes, so the
            // series is notified again by the call after it.
            set { if (X != value.Ticks) { X = value.Ticks; Refresh(); } }
        }
        public BxPoint()
        {
            Series = null;
            xValue = 0;
            yValue = 0;
            YValueRelativeError = 0;
            switchOpen = true;

            xPlacement = -1;
            yPlacement = -1;
        }
        internal BxPoint(BxSeries series, double x, double y)
        {
            Series = series;
            xValue = x;
            yValue = y;
            YValueRelativeError = 0;
            switchOpen = true;

            xPlacement = -1;
            yPlacement = -1;
        }
        internal BxPoint(BxSeries series, double x, double y, float yError)
        {
            Series = series;
            xValue = x;
            yValue = y;
            YValueRelativeError = yError;
            switchOpen = true;

            xPlacement = -1;
            yPlacement = -1;
        }
        internal BxPoint(BxSeries series, DateTime datetime, double y, float yError)
        {
            Series = series;
            xValue = datetime.Ticks;
            yValue = y;
            YValueRelativeError = yError;
            switchOpen = true;

            xPlacement = -1;
            yPlacement = -1;
        }
        /// <summary>
        /// Used for switch-style points, where only Y and the open state are given and X stays 0.
        /// </summary>
        internal BxPoint(BxSeries series, double y, bool open)
        {
            Series = series;
            xValue = 0;
            yValue = y;
            YValueRelativeError = 0;
            switchOpen = open;

            xPlacement = -1;
            yPlacement = -1;
        }
        internal BxPoint(BxSeries series, double y, bool open, float yError)
        {
            Series = series;
            xValue = 0;
            yValue = y;
            YValueRelativeError = yError;
            switchOpen = open;

            xPlacement = -1;
            yPlacement = -1;
        }

        internal int xPlacement;
        internal int yPlacement;
    }
}
