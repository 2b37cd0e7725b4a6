/*
 * Lays out, exports and hit-tests a BxChartControl on its behalf. Every method reads and moves the
 * child controls of the one chart passed to the constructor. ResizeChart places the axis panel and
 * the legend according to the legend's visibility and type. DrawChartToMetafile runs that layout,
 * then draws the header, axes, plot and legend into a metafile. MouseMove and MouseDown walk every
 * visible series point, compare its stored pixel placement with the cursor, and raise the chart's
 * hover or click event for the first point found; MouseMove also builds and shows a tooltip unless
 * the hover handler marks the event handled.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Imaging;

namespace BxChartControlLibrary
{
    public class ChartMiscClass
    {
        /// <summary>
        /// The owning chart, set once by the constructor. Every method dereferences it without a
        /// null check.
        /// </summary>
        BxChartControl Chart;

        /// <summary>
        /// Splits the chart's area between the axis panel and the legend. A docked legend gets its
        /// minimum size and the axis panel gets the remainder, but never less than the axis
        /// minimum, so on a small chart the axis panel can extend past the chart edge rather than
        /// shrink further. Coordinates start at 1, which leaves a one-pixel margin.
        /// </summary>
        public void ResizeChart()
        {
            int axis_minWidth = Chart.Chart.GetChartMinWidth();
            int axis_minHeigth = Chart.Chart.GetChartMinHeight();
            

            int legend_minWidth = Chart.bxLegendControl.GetMinWidth();
            int legend_minHeight = Chart.bxLegendControl.GetMinHeight();

            // With no legend, the axis panel takes the whole control apart from the one-pixel left
            // margin.
            if (!Chart.bxLegendControl.LegendVisible)
            {
                Chart.AxisPanel.SetBounds(1, 1, Chart.Size.Width - 1, Chart.Size.Height);
                return;
            }

            switch (Chart.bxLegendControl.LegendType)
            {
                case Legend_Type.Left:
                    {
                        // Example: with chart width 500, legend minimum 100 and axis minimum 300,
                        // axisWD is 400, the legend sits at x 1 and the axis panel at x 101. At
                        // chart width 350 the difference of 250 is raised to 300.
                        int axisWD = Chart.Size.Width - legend_minWidth;
                        if (axisWD < axis_minWidth) 
                            axisWD = axis_minWidth;
                        // Left and right legends are placed vertically at the plot panel's top,
                        // not at the chart's top.
                        Chart.bxLegendControl.SetBounds(
                            1,
                            Chart.ChartPanel.Location.Y,
                            legend_minWidth,
                            legend_minHeight);
                        Chart.AxisPanel.SetBounds(
                            legend_minWidth + 1,
                            1,
                            axisWD,
                            Chart.Size.Height);
                        break;
                    }
                case Legend_Type.Right:
                    {
                        // The legend starts right after the axis panel, so when axisWD is raised
                        // to its minimum the legend moves outward with it.
                        int axisWD = Chart.Size.Width - legend_minWidth - 1;

                        if (axisWD < axis_minWidth) 
                            axisWD = axis_minWidth;
                        Chart.bxLegendControl.SetBounds(
                            axisWD + 1, 
                            Chart.ChartPanel.Location.Y,
                            legend_minWidth,
                            legend_minHeight);
                        Chart.AxisPanel.SetBounds(
                            1,
                            1,
                            axisWD,
                            Chart.Size.Height);
                        break;
                    }
                case Legend_Type.Top:
                    {
                        // Top docking mirrors Left on the vertical axis: the legend spans the full
                        // width at y 1, and the axis panel starts just below the legend's minimum
                        // height.
                        int axisHT = Chart.Size.Height - legend_minHeight;
                        if (axisHT < axis_minHeigth) 
                            axisHT = axis_minHeigth;
                        Chart.bxLegendControl.SetBounds(
                            1, 
                            1,
                            Chart.Size.Width - 1,
                            legend_minHeight);
                        Chart.AxisPanel.SetBounds(
                            1,
                            legend_minHeight + 1,
                            Chart.Size.Width - 1,
                            axisHT);
                        break;
                    }
                case Legend_Type.Bottom:
                    {
                        // Bottom mirrors Right: the legend is placed directly under the axis
                        // panel, whose height has already been floored at the axis minimum.
                        int axisHT = Chart.Size.Height - legend_minHeight - 1;

                        if (axisHT < axis_minHeigth) 
                            axisHT = axis_minHeigth;
                        Chart.bxLegendControl.SetBounds(
                            1,
                            axisHT + 1,
                            Chart.Size.Width - 1,
                            legend_minHeight);
                        Chart.AxisPanel.SetBounds(
                            1,
                            1,
                            Chart.Size.Width - 1,
                            axisHT);
                        break;
                    }
                case Legend_Type.Float:
                    {
                        // A floating legend overlays the full-size axis panel and keeps its
                        // current position, pulled back only as far as needed to stay inside the
                        // chart.
                        Chart.AxisPanel.SetBounds(1, 1, Chart.Size.Width - 1, Chart.Size.Height);
                        // Example: with chart width 500, legend width 120 and x 450, 450 + 120
                        // exceeds 500, so x becomes 379. The lower bound of 1 is applied last and
                        // wins when the legend is larger than the chart.
                        int x = Chart.bxLegendControl.Location.X;
                        int y = Chart.bxLegendControl.Location.Y;

                        // if panel is out of axisPanel, set it back to the axisPanel
                        if (x + Chart.bxLegendControl.GetMinWidth() > Chart.Size.Width)
                            x = Chart.Size.Width - Chart.bxLegendControl.GetMinWidth() - 1;
                        if (y + Chart.bxLegendControl.GetMinHeight() > Chart.Size.Height)
                            y = Chart.Size.Height - Chart.bxLegendControl.GetMinHeight() - 1;
                        if (x < 1) x = 1;
                        if (y < 1) y = 1;
                        Chart.bxLegendControl.SetBounds(
                            x,
                            y, 
                            legend_minWidth,
                            legend_minHeight);

                        break;
                    }
                // Any other legend type leaves both controls where they are.
                default: break;

            }
        }

        public ChartMiscClass(BxChartControl chart)
        {
            Chart = chart;
        }

        /// <summary>
        /// Renders the chart into the given metafile through a Graphics created for it. Each part
        /// is drawn with a fresh transform and clip so it lands at its on-screen offset within the
        /// chart. The Graphics is flushed and disposed at the end; the metafile itself stays with
        /// the caller.
        /// </summary>
        public void DrawChartToMetafile(Metafile metafile)
        {
            Graphics graph = Graphics.FromImage(metafile);
            
            // These offsets convert positions relative to the axis panel into chart coordinates.
            // They stay 0 unless a visible legend docks Left or Top, the only cases where
            // ResizeChart moves the axis panel away from x 1 or y 1.
            int LegendXoffset=0;
            int LegendYoffset=0;

            // Layout and the axis resize below each run twice, the resize using on-screen Graphics
            // of the axis panel. The bounds read afterwards come from these calls.
            ResizeChart();
            ResizeChart();

            using (Graphics axiGraphic = Chart.AxisPanel.CreateGraphics())
            {
                Chart.Chart.UserAxisControlResize(axiGraphic);
            }

            using (Graphics axiGraphic = Chart.AxisPanel.CreateGraphics())
            {
                Chart.Chart.UserAxisControlResize(axiGraphic);
            }

            if (Chart.bxLegendControl.LegendVisible == true)
            {
                // Example: a left legend 100 pixels wide gives LegendXoffset 101, matching the x
                // 101 at which ResizeChart placed the axis panel after sizing the legend to its
                // minimum width.
                if (Chart.bxLegendControl.LegendType == Legend_Type.Left)
                {
                    LegendXoffset = Chart.bxLegendControl.Size.Width + 1;
                }
                if (Chart.bxLegendControl.LegendType == Legend_Type.Top)
                {
                    LegendYoffset = Chart.bxLegendControl.Size.Height + 1;
                }
            }

            if ((Chart.HeaderLabel.LabelVisible))
            {
                Rectangle pos;
                // The header position is measured on the metafile Graphics and then shifted by the
                // legend offset.
                pos = Chart.HeaderLabel.CalculatePosition(graph);

                pos.X += LegendXoffset;
                pos.Y += LegendYoffset;

                // The transform is reset so that the clip rectangles are read in chart
                // coordinates.
                graph.ResetTransform();

                if (Chart.bxLegendControl.LegendVisible == true)
                {
                    // Setting the legend bounds as clip and then combining with Complement leaves
                    // the label rectangle minus the legend area, so the label cannot paint over
                    // the legend.
                    graph.SetClip(Chart.bxLegendControl.Bounds);
                    graph.SetClip(pos, System.Drawing.Drawing2D.CombineMode.Complement);
                }
                else
                {
                    graph.SetClip(pos);
                }

                Chart.HeaderLabel.DrawLabel(pos.X, pos.Y, graph);
            }

            //draw the left axis
            if (Chart.LeftAxisControl.AxisVisible == true)
            {
                // Each axis follows the same steps: reset the transform, move the origin to the
                // axis control's location plus the legend offset, and clip to the axis size at
                // that origin, leaving out the legend area when the legend is visible.
                graph.ResetTransform();

                if (Chart.bxLegendControl.LegendVisible == true)
                {
                    // The legend bounds are set as clip before the translation, so they stay in
                    // chart coordinates while the axis rectangle is given in the translated space.
                    graph.SetClip(Chart.bxLegendControl.Bounds);
                    graph.TranslateTransform(
                        Chart.LeftAxisControl.Location.X + LegendXoffset,
                        Chart.LeftAxisControl.Location.Y + LegendYoffset);
                    graph.SetClip(
                        new Rectangle(0, 0, Chart.LeftAxisControl.Bounds.Width, Chart.LeftAxisControl.Bounds.Height),
                        System.Drawing.Drawing2D.CombineMode.Complement);

                }
                else
                {
                    graph.TranslateTransform(
                        Chart.LeftAxisControl.Location.X + LegendXoffset,
                        Chart.LeftAxisControl.Location.Y + LegendYoffset);
                    graph.SetClip(
                        new Rectangle(0, 0, Chart.LeftAxisControl.Bounds.Width, Chart.LeftAxisControl.Bounds.Height));
                }

                Chart.LeftAxisControl.DrawAxisToGraphicsAdapter(graph);
            }

            //draw the right axis
            if (Chart.RightAxisControl.AxisVisible == true)
            {
                // Same clip and translation pattern as the left axis, using the right axis
                // control's location and size.
                graph.ResetTransform();
                if (Chart.bxLegendControl.LegendVisible == true)
                {
                    graph.SetClip(Chart.bxLegendControl.Bounds);
                    graph.TranslateTransform(
                        Chart.RightAxisControl.Location.X + LegendXoffset,
                        Chart.RightAxisControl.Location.Y + LegendYoffset);
                    graph.SetClip(
                        new Rectangle(0, 0, Chart.RightAxisControl.Bounds.Width, Chart.RightAxisControl.Bounds.Height),
                        System.Drawing.Drawing2D.CombineMode.Complement);

                }
                else
                {
                    graph.TranslateTransform(
                        Chart.RightAxisControl.Location.X + LegendXoffset,
                        Chart.RightAxisControl.Location.Y + LegendYoffset);
                    graph.SetClip(
                        new Rectangle(0, 0, Chart.RightAxisControl.Bounds.Width, Chart.RightAxisControl.Bounds.Height));
                }

                Chart.RightAxisControl.DrawAxisToGraphicsAdapter(graph);
            }

            //draw the top axis
            if (Chart.TopAxisControl.AxisVisible == true)
            {
                graph.ResetTransform();
                if (Chart.bxLegendControl.LegendVisible == true)
                {
                    graph.SetClip(Chart.bxLegendControl.Bounds);
                    graph.TranslateTransform(
                        Chart.TopAxisControl.Location.X + LegendXoffset,
                        Chart.TopAxisControl.Location.Y + LegendYoffset);
                    graph.SetClip(
                        new Rectangle(0, 0, Chart.TopAxisControl.Bounds.Width, Chart.TopAxisControl.Bounds.Height),
                        System.Drawing.Drawing2D.CombineMode.Complement);

                }
                else
                {
                    graph.TranslateTransform(
                        Chart.TopAxisControl.Location.X + LegendXoffset,
                        Chart.TopAxisControl.Location.Y + LegendYoffset);
                    graph.SetClip(
                        new Rectangle(0, 0, Chart.TopAxisControl.Bounds.Width, Chart.TopAxisControl.Bounds.Height));
                }

                Chart.TopAxisControl.DrawAxisToGraphicsAdapter(graph);
            }

            //draw the bottom axis
            if (Chart.BottomAxisControl.AxisVisible == true)
            {
                graph.ResetTransform();
                if (Chart.bxLegendControl.LegendVisible == true)
                {
                    graph.SetClip(Chart.bxLegendControl.Bounds);
                    graph.TranslateTransform(
                        Chart.BottomAxisControl.Location.X + LegendXoffset,
                        Chart.BottomAxisControl.Location.Y + LegendYoffset);
                    graph.SetClip(
                        new Rectangle(0, 0, Chart.BottomAxisControl.Bounds.Width, Chart.BottomAxisControl.Bounds.Height),
                        System.Drawing.Drawing2D.CombineMode.Complement);

                }
                else
                {
                    graph.TranslateTransform(
                        Chart.BottomAxisControl.Location.X + LegendXoffset,
                        Chart.BottomAxisControl.Location.Y + LegendYoffset);
                    graph.SetClip(
                        new Rectangle(0, 0, Chart.BottomAxisControl.Bounds.Width, Chart.BottomAxisControl.Bounds.Height));
                }

                Chart.BottomAxisControl.DrawAxisToGraphicsAdapter(graph);
            }


            //draw the chart panel
            graph.ResetTransform();
            // The plot panel uses the same translate-and-clip pattern and is drawn by the chart
            // object's own drawing method.
            if (Chart.bxLegendControl.LegendVisible == true)
            {
                graph.SetClip(Chart.bxLegendControl.Bounds);
                graph.TranslateTransform(
                    Chart.ChartPanel.Location.X + LegendXoffset,
                    Chart.ChartPanel.Location.Y + LegendYoffset);
                graph.SetClip(
                    new Rectangle(0, 0, Chart.ChartPanel.Bounds.Width, Chart.ChartPanel.Bounds.Height),
                    System.Drawing.Drawing2D.CombineMode.Complement);

            }
            else
            {
                graph.TranslateTransform(
                    Chart.ChartPanel.Location.X + LegendXoffset,
                    Chart.ChartPanel.Location.Y + LegendYoffset);
                graph.SetClip(
                    new Rectangle(0, 0, Chart.ChartPanel.Bounds.Width, Chart.ChartPanel.Bounds.Height));
            }
            //call to draw the bx chart control object
            Chart.Chart.DrawChartControl(graph);

            //draw the legend;
            if (Chart.bxLegendControl.LegendVisible == true)
            {
                // The legend is drawn last, on top of everything else, and without the legend
                // offsets, since ResizeChart already set its bounds in chart coordinates.
                graph.ResetTransform();
                graph.TranslateTransform(
                    Chart.bxLegendControl.Location.X,
                    Chart.bxLegendControl.Location.Y);
                graph.SetClip(
                    new Rectangle(0, 0, Chart.bxLegendControl.Bounds.Width, Chart.bxLegendControl.Bounds.Height));
                Chart.bxLegendControl.DrawLegend(graph);
            }

            // Flushing before disposing pushes any pending drawing records into the metafile.
            graph.Flush();
            graph.Dispose();
        }

        /// <summary>
        /// Hover handler. It finds the first visible, non-null point whose stored pixel placement
        /// lies within a square around the cursor and raises the chart's top-of-point event. It
        /// then either builds a tooltip with series name, type, Y, X and error, or turns the
        /// tooltip off if a handler set Handled. Earlier series win over later ones at the same
        /// spot. When no point is hit, the tooltip and highlight are left as they were.
        /// </summary>
        public void MouseMove(object sender, MouseEventArgs e)
        {
            int xPos,yPos;
            int pointRange;
            for (int i = 0; i < Chart.Series.SeriesCount; i++)
            {
                if (Chart.Series[i].Visible)
                {
                    for (int j = 0; j < Chart.Series[i].Count; j++)
                    {
                        if (Chart.Series[i][j] != null)
                        {
                            xPos = Chart.Series[i][j].xPlacement;
                            yPos = Chart.Series[i][j].yPlacement;

                            // The hit square's half-size is half the tick size, but at least 4
                            // pixels. Example: TickSize 6 gives 3, which is raised to 4, so the
                            // cursor must lie within a 9 by 9 pixel square centred on the point.
                            pointRange = Chart.Series[i].TickSize / 2;
                            if (pointRange < 4)
                                pointRange = 4;

                            if ((e.X >= xPos - pointRange) &&
                                (e.X <= xPos + pointRange) &&
                                (e.Y >= yPos - pointRange) &&
                                (e.Y <= yPos + pointRange))
                            {
                                // Handled starts false. A handler may set Handled or
                                // HideSeriesTypeText; both are read back below.
                                MouseTopOfPointEventArgs mtpeArgs = new MouseTopOfPointEventArgs(false, Chart.Series[i], j, e.X, e.Y);
                                Chart.GenerateMouseTopOfPointEvent(mtpeArgs);
                                if (!mtpeArgs.Handled)
                                {
                                    //generate the tooltip string for the point under the mouse
                                    string s;

                                    s = "Name :" + Chart.Series[i].SeriesName + "\n";

                                    // Series types outside the listed ones add no type line.
                                    if (!mtpeArgs.HideSeriesTypeText)
                                    {
                                        switch (Chart.Series[i].SeriesType)
                                        {
                                            case Series_Type.Undefined:
                                                {
                                                    // lets the user know that the series type is a normal one
                                                    s += "Type :Normal series\n";
                                                    break;
                                                }
                                            case Series_Type.AsLeft:
                                                {
                                                    //lets the user know that the series type is AsLeft
                                                    s += "Type :AsLeft series\n";
                                                    break;
                                                }
                                            case Series_Type.AsFound:
                                                {
                                                    //lets the user know that the series type is AsFound
                                                    s += "Type :AsFound series\n";
                                                    break;
                                                }
                                            case Series_Type.SwitchAsFound:
                                                {
                                                    //lets the user know that the series type is asfound
                                                    s += "Type :Switch asfound\n";
                                                    break;
                                                }
                                            case Series_Type.SwitchAsLeft:
                                                {
                                                    //lets the user know that the series type is asleft
                                                    s += "Type :Switch asleft\n";
                                                    break;
                                                }
                                            default:
                                                break;
                                        }
                                    }

                                    //use the format of the axis the series belongs to
                                    if (Chart.Series[i].RightAxis)
                                    {
                                        s += "Y :" + Chart.Series[i][j].Y.ToString(Chart.RightAxisControl.FormatString);
                                    }
                                    else
                                    {
                                        s += "Y :" + Chart.Series[i][j].Y.ToString(Chart.LeftAxisControl.FormatString);
                                    }

                                    //just to make sure that the digital series 1,0 are displayed as Open/Closed
                                    if ((Chart.Series[i].SeriesType == Series_Type.SwitchAsFound) ||
                                        (Chart.Series[i].SeriesType == Series_Type.SwitchAsLeft))
                                    {
                                        // Switch series print Open or Close after Y; every other
                                        // type just ends the Y line.
                                        if (Chart.Series[i][j].SwitchOpen)
                                        {
                                            s += ", Open\n";
                                        }
                                        else
                                        {

                                            s += ", Close\n";
                                        }
                                    }
                                    else
                                    {
                                        s += "\n";
                                    }

                                    // just make sure that the Switches have the point number as the tooltip...
                                    if ((Chart.Series[i].SeriesType == Series_Type.SwitchAsFound) ||
                                        (Chart.Series[i].SeriesType == Series_Type.SwitchAsLeft))
                                    {
                                        // For switch series, X is a switch number derived from the
                                        // point index, two points per number: indices 4 and 5 both
                                        // show X :3.
                                        s += "X :" + ((j / 2) + 1).ToString();
                                    }
                                    else
                                    {
                                        // checks if the Series is a TopAxisSeries
                                        if (Chart.Series[i].TopAxis)
                                        {
                                            // On a time-date axis X holds DateTime ticks, so the
                                            // value is cast to long and formatted as a date with
                                            // the axis format string.
                                            if (!Chart.TopAxisControl.TimeDateAxis)
                                            {
                                                s += "X :" + Chart.Series[i][j].X.ToString(Chart.TopAxisControl.FormatString);
                                            }
                                            else
                                            {
                                                System.DateTime t = new System.DateTime((long)Chart.Series[i][j].X);
                                                s += "X :" + t.ToString(Chart.TopAxisControl.FormatString);
                                            }
                                        }
                                        //or a BottomAxisSeries
                                        else
                                        {
                                            if (!Chart.BottomAxisControl.TimeDateAxis)
                                            {
                                                s += "X :" + Chart.Series[i][j].X.ToString(Chart.BottomAxisControl.FormatString);
                                            }
                                            else
                                            {
                                                System.DateTime t = new System.DateTime((long)Chart.Series[i][j].X);
                                                s += "X :" + t.ToString(Chart.BottomAxisControl.FormatString);
                                            }
                                        }
                                    }

                                    //display this extra text if the RelativeError variable is set
                                    if (Chart.Series[i][j].RelativeError != (float)0)
                                    {
                                        s += "\nError :" + Chart.Series[i][j].RelativeError.ToString();
                                    }

                                    // Highlight, tooltip text and activation are applied only for
                                    // the first hit point. The return ends the search, so any
                                    // overlapping points after it are ignored.
                                    Chart.HighLightSeriesPoint(i, j);
                                    Chart.ValueToolTip.SetToolTip((Control)sender, s);
                                    Chart.ValueToolTip.Active = true;
                                    return;
                                }
                                else
                                {
                                    // A handled event switches the tooltip off and leaves the
                                    // highlight untouched.
                                    Chart.ValueToolTip.Active = false;
                                    return;
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Click counterpart of MouseMove: the first visible, non-null point under the cursor
        /// raises the chart's point-click event with the button and click count, and the search
        /// stops there. Unlike MouseMove, the hit half-size has no 4-pixel floor, so TickSize 3
        /// gives 1, and a tick size of 0 or 1 needs an exact pixel match.
        /// </summary>
        public void MouseDown(MouseEventArgs e)
        {
             int xPos,yPos;
             int pointRange;
            for (int i = 0; i < Chart.Series.SeriesCount; i++)
            {
                if (Chart.Series[i].Visible)
                {
                    for (int j = 0; j < Chart.Series[i].Count; j++)
                    {
                        if (Chart.Series[i][j] != null)
                        {
                            xPos = Chart.Series[i][j].xPlacement;
                            yPos = Chart.Series[i][j].yPlacement;

                            pointRange = Chart.Series[i].TickSize / 2;

                            if ((e.X >= xPos - pointRange) &&
                                (e.X <= xPos + pointRange) &&
                                (e.Y >= yPos - pointRange) &&
                                (e.Y <= yPos + pointRange))
                            {
                                MousePointClickEventArgs mpceArgs = new MousePointClickEventArgs(Chart.Series[i], j, e.Button, e.Clicks, e.X, e.Y);
                                Chart.GenerateMouseClickOfPoint(mpceArgs);
                                return;
                            }
                        }
                    }
                }
            }
        }
    }
}
