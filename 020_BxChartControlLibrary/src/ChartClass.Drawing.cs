/*
 * Paints the plot area of the chart: grid lines for each axis, then each series by its type, all
 * mapped to pixels through the axis controls. CalcXYPosition is the shared mapping for every
 * drawer: it takes the top or bottom axis for X and the right or left axis for Y, according to
 * flags on the series. The line drawer saves each point's pixel position in xPlacement and
 * yPlacement as it goes. Switch series take two passes. DrawSwitchGraph first gives every point an
 * xPlacement inside that series' own slice of the bottom axis, and only then does
 * DrawSwitchGraphToPosition read those positions to draw.
 */
using System.Drawing;
using System.Drawing.Drawing2D;

namespace BxChartControlLibrary
{
    // drawing part
	public partial class ChartClass
	{
        /// <summary>
        /// The horizontal flag gives the direction of the grid lines, not of the axis. The left and
        /// right axes pass true, so each tick gives a line across the full panel width; the top and
        /// bottom axes pass false, giving lines down the full height. Lines run from pixel 1 to
        /// size minus 1, so they stay inside the one-pixel border drawn by DrawChartControl.
        /// </summary>
        private void DrawGridLines(Graphics graphics, BxAxisControl axis, bool horizontal)
        {
            for (int index = 0; index < axis.GridCount; index++)
            {
                int position = axis.GetAxisTickPosition(index);
                // A negative tick position is skipped, so no line is drawn for that tick.
                if (position >= 0)
                {
                    if (horizontal == true)
                    {
                        graphics.DrawLine(axis.GridPen, 1, position, this.Chart.ChartPanel.Size.Width - 1, position);
                    }
                    else
                    {
                        graphics.DrawLine(axis.GridPen, position, 1, position, this.Chart.ChartPanel.Size.Height - 1);
                    }
                }
            }

            // Draw Zero Line.
            if (axis.ZeroLineWidthIncrease > 0 && (axis.MinimumValue <= 0 && axis.MaximumValue >= 0))
            {
                // Reached only when the axis range spans zero and a width increase is set. The
                // zero line keeps the grid colour but widens the pen by ZeroLineWidthIncrease, so
                // a grid pen of width 1 with an increase of 2 draws it 3 pixels wide. The pen is
                // created here and disposed by the using block on each call.
                int position = axis.CalcPositionOnAxis(0);
                using (Pen grid = new Pen(axis.GridPen.Color, axis.GridPen.Width + axis.ZeroLineWidthIncrease))
                {
                    if (horizontal == true)
                    {
                        graphics.DrawLine(grid, 1, position, this.Chart.ChartPanel.Size.Width - 1, position);
                    }
                    else
                    {
                        graphics.DrawLine(grid, position, 1, position, this.Chart.ChartPanel.Size.Height - 1);
                    }
                }
            }
        }

        /// <summary>
        /// In design mode, grids follow only each axis's GridLinesVisible setting, so they show
        /// even on an empty chart. At run time an axis's grid is drawn only when some series is
        /// also plotted against that axis. The order is right, top, left, bottom, so later grids
        /// paint over earlier ones where they cross.
        /// </summary>
        private void DrawChartGrids(Graphics graphics)
        {
            if (this.Chart.Site != null && this.Chart.Site.DesignMode == true)
            {
                if (this.Chart.RightAxisControl.GridLinesVisible)
                {
                    DrawGridLines(graphics, this.Chart.RightAxisControl, true);
                }

                if (this.Chart.TopAxisControl.GridLinesVisible)
                {
                    DrawGridLines(graphics, this.Chart.TopAxisControl, false);
                }

                if (this.Chart.LeftAxisControl.GridLinesVisible)
                {
                    DrawGridLines(graphics, this.Chart.LeftAxisControl, true);
                }

                if (this.Chart.BottomAxisControl.GridLinesVisible)
                {
                    DrawGridLines(graphics, this.Chart.BottomAxisControl, false);
                }
            }
            else
            {
                if (this.Chart.Series.IsRightAxisVisible() && this.Chart.RightAxisControl.GridLinesVisible)
                {
                    DrawGridLines(graphics, this.Chart.RightAxisControl, true);
                }

                if (this.Chart.Series.IsTopAxisVisible() && this.Chart.TopAxisControl.GridLinesVisible)
                {
                    DrawGridLines(graphics, this.Chart.TopAxisControl, false);
                }

                if (this.Chart.Series.IsLeftAxisVisible() && this.Chart.LeftAxisControl.GridLinesVisible)
                {
                    DrawGridLines(graphics, this.Chart.LeftAxisControl, true);
                }

                if (this.Chart.Series.IsBottomAxisVisible() && this.Chart.BottomAxisControl.GridLinesVisible)
                {
                    DrawGridLines(graphics, this.Chart.BottomAxisControl, false);
                }
            }
        }

        /// <summary>
        /// Maps a data point to panel pixels. X goes through the top axis when the series' TopAxis
        /// flag is set, else the bottom axis; Y goes through the right axis when RightAxis is set,
        /// else the left axis. Both coordinates are computed even when a caller keeps only one, as
        /// the switch drawers do when they pass 0 for X.
        /// </summary>
        internal Point CalcXYPosition(BxSeries series, double x, double y)
        {
            int xpos;
            if (series.TopAxis)
            {
                xpos = this.Chart.TopAxisControl.CalcPositionOnAxis(x);
            }
            else
            {
                xpos = this.Chart.BottomAxisControl.CalcPositionOnAxis(x);
            }

            int ypos;
            if (series.RightAxis)
            {
                ypos = this.Chart.RightAxisControl.CalcPositionOnAxis(y);
            }
            else
            {
                ypos = this.Chart.LeftAxisControl.CalcPositionOnAxis(y);
            }
            Point pos = new Point(xpos, ypos);

            return pos;
        }

        /// <summary>
        /// Draws the connecting line of a series, used both for Undefined series and beneath the
        /// markers of AsFound and AsLeft series.
        /// </summary>
        private void DrawUndefinedSeriesToChart(Graphics graphics, BxSeries series)
        {
            int line_index = -1;

            // For a hidden series, a line width under 1 or fewer than two points, nothing is drawn
            // and no placements are updated.
            if (series.Visible == false || series.LineWidth < 1 || series.Count < 2)
            {
                return;
            }

            for (int index = 0; index < series.Count; index++)
            {
                // A null or NaN point resets line_index, which breaks the line. For points P0, P1,
                // NaN, P3, P4 the segments drawn are P0 to P1 and P3 to P4, with nothing across
                // the gap.
                if (series[index] == null)
                {
                    line_index = -1;
                    continue;
                }

                if (double.IsNaN(series[index].X) == true || double.IsNaN(series[index].Y) == true)
                {
                    line_index = -1;
                    continue;
                }

                Point curpos = CalcXYPosition(series, series[index].X, series[index].Y);
                // The pixel position is saved on the point before any line is drawn, so the first
                // point of each run also gets its placement.
                series[index].xPlacement = curpos.X;
                series[index].yPlacement = curpos.Y;
                if (line_index < 0)
                {
                    // start line
                    line_index = index;
                    continue;
                }

                // The previous point's pixel position is computed again from its data values
                // rather than read from its saved placement.
                Point lastpos = CalcXYPosition(series, series[line_index].X, series[line_index].Y);
                // Any exception from DrawLine is swallowed, so a segment that cannot be drawn is
                // skipped and the loop goes on with the next point.
                try
                {
                    graphics.DrawLine(series.PenStyle, lastpos.X, lastpos.Y, curpos.X, curpos.Y);
                }
                catch
                {
                }
                line_index = index;
            }
        }


        /// <summary>
        /// Draws the markers and error bars of an AsFound or AsLeft series over the line already
        /// drawn by DrawUndefinedSeriesToChart.
        /// </summary>
        private void DrawSeriesPointsToChart(Graphics graphics, BxSeries series)
        {
            if (series.Visible == false)
            {
                return; // don't display this series
            }

            int ticksize;
            // AsLeft markers grow by the line width. TickSize 6 with LineWidth 2 gives ticksize 8
            // and halfpoint 4, so the marker's box runs from 4 pixels before to 4 after the point
            // on each axis. Integer division puts an odd size one pixel off centre: ticksize 7
            // gives halfpoint 3.
            if (series.SeriesType == Series_Type.AsLeft)
            {
                ticksize = series.TickSize + series.LineWidth;
            }
            else
            {
                ticksize = series.TickSize;
            }
            int halfpoint = ticksize / 2;

            for (int index = 0; index < series.Count; index++)
            {
                // Half the width, in pixels, of the cap at each end of an error bar, so each cap
                // is 8 pixels wide.
                const int serperror = 4;
                if (series[index] == null)
                {
                    continue;
                }
                if (double.IsNaN(series[index].X) || double.IsNaN(series[index].Y))
                {
                    continue;
                }
                Point curpos = CalcXYPosition(series, series[index].X, series[index].Y);

                try
                {
                    // The test uses TickSize itself, so an AsLeft series with TickSize 0 draws no
                    // marker even though its ticksize equals the line width. AsFound markers are
                    // hollow circles drawn with the series pen; the other type here gets a circle
                    // filled in LineColor.
                    if (series.TickSize > 0)
                    {
                        // Draw a marker
                        if (series.SeriesType == Series_Type.AsFound)
                        {
                            graphics.DrawEllipse(series.PenStyle, curpos.X - halfpoint, curpos.Y - halfpoint, ticksize, ticksize);
                        }
                        else
                        {
                            using (SolidBrush brush = new SolidBrush(series.LineColor))
                            {
                                graphics.FillEllipse(brush, curpos.X - halfpoint, curpos.Y - halfpoint, ticksize, ticksize);
                            }
                        }
                    }
                    if (series.LineWidth > 0)
                    {
                        // draw the line if required
                        if (series[index].RelativeError != 0)
                        {
                            // An error bar is drawn only when the series has a line width and the
                            // point has a non-zero RelativeError. It runs vertically at the
                            // point's X pixel, from Y minus to Y plus that error mapped through
                            // the series' Y axis, with a cap at each end. A point with Y 10 and
                            // RelativeError 2 spans data values 8 to 12.
                            Point toppos, bottompos;
                            toppos = CalcXYPosition(series, series[index].X, series[index].Y - series[index].RelativeError);
                            bottompos = CalcXYPosition(series, series[index].X, series[index].Y + series[index].RelativeError);
                            graphics.DrawLine(series.PenStyle, curpos.X, toppos.Y, curpos.X, bottompos.Y);
                            graphics.DrawLine(series.PenStyle, curpos.X - serperror, toppos.Y, curpos.X + serperror, toppos.Y);
                            graphics.DrawLine(series.PenStyle, curpos.X - serperror, bottompos.Y, curpos.X + serperror, bottompos.Y);
                        }
                    }
                }
                catch
                {
                }
            }
        }

        /// <summary>
        /// Second pass for a switch series: it draws each point at the xPlacement that
        /// DrawSwitchGraph assigned, so those placements must already be set. Y is still mapped
        /// through the series' left or right axis, and the result is saved in yPlacement.
        /// </summary>
        private void DrawSwitchGraphToPosition(Graphics graphics, BxSeries series)
        {
            if (series.Visible == false)
            {
                return; // don't display this series
            }
            const int serperror = 4;
            int ticksize;
            if (series.SeriesType == Series_Type.AsLeft)
            {
                ticksize = series.TickSize + series.LineWidth;
            }
            else
            {
                ticksize = series.TickSize;
            }
            int halfpoint = ticksize / 2;
            // First, show the line for each point and calculation what should be displayed.
            for (int index = 0; index < series.Count; index++)
            {
                if (series[index] == null)
                {
                    continue;
                }
                // X is passed as 0 because only the Y pixel is used; the next line replaces the X
                // pixel with the saved placement.
                Point curpos = CalcXYPosition(series, 0, series[index].Y);
                curpos.X = series[index].xPlacement;
                series[index].yPlacement = curpos.Y;
                try
                {
                    // Markers are drawn only when TickSize is positive. An open switch is a hollow
                    // circle drawn with the series pen, and a closed one is a circle filled in
                    // LineColor.
                    if (series.TickSize > 0)
                    {
                        // Draw a marker
                        if (series[index].SwitchOpen == true)
                        {
                            graphics.DrawEllipse(series.PenStyle, curpos.X - halfpoint, curpos.Y - halfpoint, ticksize, ticksize);
                        }
                        else
                        {
                            using (SolidBrush brush = new SolidBrush(series.LineColor))
                            {
                                graphics.FillEllipse(brush, curpos.X - halfpoint, curpos.Y - halfpoint, ticksize, ticksize);
                            }
                        }
                    }
                    // Error bars match those of DrawSeriesPointsToChart, but they sit at the saved
                    // xPlacement rather than at the point's X value; only the Y pixels of toppos
                    // and bottompos are used.
                    if (series[index].RelativeError != 0 && series.LineWidth > 0)
                    {
                        // draw the line if required
                        Point toppos, bottompos;
                        toppos = CalcXYPosition(series, series[index].X, series[index].Y - series[index].RelativeError);
                        bottompos = CalcXYPosition(series, series[index].X, series[index].Y + series[index].RelativeError);
                        graphics.DrawLine(series.PenStyle, curpos.X, toppos.Y, curpos.X, bottompos.Y);
                        graphics.DrawLine(series.PenStyle, curpos.X - serperror, toppos.Y, curpos.X + serperror, toppos.Y);
                        graphics.DrawLine(series.PenStyle, curpos.X - serperror, bottompos.Y, curpos.X + serperror, bottompos.Y);
                    }
                }
                catch
                {
                }
            }
            // With no line width, only markers and error bars are drawn.
            if (series.LineWidth <= 0)
            {
                return;
            }
            // Now connect the lines that are connected
            for (int index = 0; index < series.Count; index += 2)
            {
                // Points are joined in pairs, 0 with 1, 2 with 3 and so on, and pairs are never
                // joined to each other. With an odd count the last point stays unconnected, and a
                // pair with a null member is skipped. DrawSwitchGraph gives both points of a pair
                // the same xPlacement, so each join is a vertical segment between their Y values.
                if ((index + 1) < series.Count && series[index] != null && series[index + 1] != null)
                {
                    Point curpos, nextpos;
                    curpos = CalcXYPosition(series, 0, series[index].Y);
                    nextpos = CalcXYPosition(series, 0, series[index + 1].Y);
                    try
                    {
                        graphics.DrawLine(series.PenStyle, series[index].xPlacement, curpos.Y, series[index + 1].xPlacement, nextpos.Y);
                    }
                    catch
                    {
                    }
                }
            }
        }

        /// <summary>
        /// First pass for a switch series: gives its points horizontal positions, then hands over
        /// to DrawSwitchGraphToPosition.
        /// </summary>
        private void DrawSwitchGraph(Graphics graphics, int index)
        {
            BxSeries series = this.Chart.Series[index];
            if (series == null || series.Visible == false)
            {
                return;
            }

            // Find the location of where the x of each series should be placed
            int totalseries = 0;
            int serienum = 0;
            int start, end;
            // Counts the visible SwitchAsFound and SwitchAsLeft series in collection order and
            // records this series' place among them as serienum. When called from
            // DrawChartControl, the series itself is visible and of switch type, so totalseries is
            // at least one.
            for (int seriesindex = 0; seriesindex < this.Chart.Series.SeriesCount; seriesindex++)
            {
                BxSeries testseries = this.Chart.Series[seriesindex];
                if (testseries == null || testseries.Visible == false)
                {
                    continue;
                }

                // a switch type graph
                if (testseries.SeriesType == Series_Type.SwitchAsFound)
                {
                    if (seriesindex == index)
                    {
                        serienum = totalseries;
                    }
                    totalseries++;
                }
                else if (testseries.SeriesType == Series_Type.SwitchAsLeft)
                {
                    if (seriesindex == index)
                    {
                        serienum = totalseries;
                    }
                    totalseries++;
                }
            }
            // The span between the first and last bottom-axis ticks is split evenly, by integer
            // division, into one slot per switch series, and this series draws only inside its own
            // slot. With ticks at 0 and 300, two switch series and this one second, space is 150
            // and the slot runs from 150 to 300.
            start = this.Chart.BottomAxisControl.GetAxisTickPosition(0);
            end = this.Chart.BottomAxisControl.GetAxisTickPosition(this.Chart.BottomAxisControl.GridCount - 1);
            int space = (end - start) / totalseries;
            start += (space * serienum);
            end = start + space;
            // Place the series
            for (int pointindex = 0; pointindex < series.Count; pointindex++)
            {
                if (series[pointindex] == null)
                {
                    continue;
                }
                // The slot is cut into Count + 1 equal steps, and each pair of points shares one
                // step position: an even index i sits at step i + 1, and the odd index after it at
                // step i, which is the same spot. Continuing the example with four points, the
                // step is 150 / 5 = 30, so points 0 and 1 sit at 180 and points 2 and 3 at 240.
                if ((pointindex % 2) == 0)
                {
                    series[pointindex].xPlacement = ((end - start) / (series.Count + 1)) * (pointindex + 1) + start;
                }
                else
                {
                    series[pointindex].xPlacement = ((end - start) / (series.Count + 1)) * pointindex + start;
                }
            }
            DrawSwitchGraphToPosition(graphics, series);
        }
	}
}
