/*
 * Data carrier for a click on a chart point: the series, the point's index within it, the mouse
 * button, the click count and the cursor position, as filled in by the chart's mouse-down hit
 * test.
 */
using System.Windows.Forms;

namespace BxChartControlLibrary
{
    /// <summary>
    /// Summary description for MousePointClickEventArgs.
    /// </summary>
    public class MousePointClickEventArgs
    {
        public BxSeries Series;
        public int PointIndex;
        public int Mouse_X;
        public int Mouse_Y;
        public int Clicks;
        public MouseButtons Button;

        public MousePointClickEventArgs(
            BxSeries series,
            int pointIndex,
            MouseButtons button,
            int clicks,
            int mouse_X,
            int mouse_Y)
        {
            Series = series;
            PointIndex = pointIndex;
            Mouse_X = mouse_X;
            Mouse_Y = mouse_Y;
            Clicks = clicks;
            Button = button;
        }
    }
}
