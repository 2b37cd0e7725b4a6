/*
 * Lays out and drives the whole chart control. DetermineAxisVisibility decides which of the four
 * axes show and sets each axis range, either from the series data or from the user settings.
 * UserAxisControlResize calls it first, draws the header, and then places the top, left, right and
 * bottom axis controls and the plot panel inside the axis panel, redrawing each axis as soon as it
 * has its bounds. GetChartMinHeight and GetChartMinWidth add up the same minimum axis sizes to
 * give the smallest usable control. DrawChartControl then paints the plot panel's border, grids
 * and series, using the drawers in the other part of the class.
 */
using System.Drawing;
using System.Drawing.Drawing2D;

namespace BxChartControlLibrary
{
	public partial class ChartClass
	{
		#region Local Functions

		/// <summary>
		/// MinMaxValues is a struct, since result below is used without being created, so it is
		/// passed by reference for the exchange to reach the caller's copy.
		/// </summary>
		private void Swap(ref MinMaxValues minmax)
		{
			double swap = minmax.Max;
			minmax.Max = minmax.Min;
			minmax.Min = swap;
		}

		/// <summary>
		/// Pads a data range by a quarter of its span on each side: data from 10 to 30 has span 20
		/// and padding 5, giving 5 to 35. A zero span, such as 7 to 7, gets no padding. Only the
		/// left and right axes are padded this way; top and bottom take the data range as it is.
		/// </summary>
		private MinMaxValues CalculateMinMaxValue(MinMaxValues minmax, BxAxisControl axis)
		{
			// Extra Padding for Min/Max values.
			MinMaxValues result;
			AxisUserSettings info = axis.AxisSettings;
			bool swappedminmax = (info.Min > info.Max);
			if (swappedminmax)
			{
				// The padded range below is built from the smaller and larger values, whatever
				// order these come in.
				Swap(ref minmax);
			}

			result.Min = System.Math.Min(minmax.Min, minmax.Max) - System.Math.Abs((minmax.Max - minmax.Min) * 0.25 / 1.0);
			result.Max = System.Math.Max(minmax.Min, minmax.Max) + System.Math.Abs((minmax.Max - minmax.Min) * 0.25 / 1.0);
			// When the axis settings are reversed (Min above Max), the padded result is swapped
			// back to keep that order, so the example becomes Min 35, Max 5.
			if (swappedminmax)
			{
				Swap(ref result);
			}
			return result;
		}
		/// <summary>
		/// Each axis goes through the same steps. If its settings hide it, it stays hidden but its
		/// range is still set: from the data when the axis is automatic and some series uses it,
		/// otherwise from the settings. If it is shown and a series uses it, it shows, with its
		/// range set the same way. In design mode an unused axis still shows, with its range
		/// untouched. Otherwise an unused right or top axis hides, while an unused left or bottom
		/// axis hides only when its opposite axis is in use, and otherwise shows without labels.
		/// </summary>
		internal void DetermineAxisVisibility()
		{
			MinMaxValues minmax;
			AxisUserSettings leftaxis = this.Chart.LeftAxisControl.AxisSettings;
			AxisUserSettings rightaxis = this.Chart.RightAxisControl.AxisSettings;
			AxisUserSettings topaxis = this.Chart.TopAxisControl.AxisSettings;
			AxisUserSettings bottomaxis = this.Chart.BottomAxisControl.AxisSettings;

			//        left axis
			if (!leftaxis.Visible)
			{
				this.Chart.LeftAxisControl.AxisVisible = false;
				if (this.Chart.LeftAxisControl.AutomaticMinMax == true && this.Chart.Series.IsLeftAxisVisible() == true)
				{
					minmax = this.Chart.Series.GetAxisMinMaxValues(AxisType.Left);
					minmax = CalculateMinMaxValue(minmax, this.Chart.LeftAxisControl);
					this.Chart.LeftAxisControl.SetMinMaxValues(minmax.Min, minmax.Max);
				}
				else
				{
					this.Chart.LeftAxisControl.SetMinMaxValues(leftaxis.Min, leftaxis.Max);
				}
			}
			else
			{
				if (this.Chart.Series.IsLeftAxisVisible())
				{
					this.Chart.LeftAxisControl.AxisVisible = true;
					// Only the left and bottom axes copy LabelVisible from their settings; the
					// right and top axes leave their labels as they are.
					this.Chart.LeftAxisControl.LabelVisible = leftaxis.LabelVisible;

					if (this.Chart.LeftAxisControl.AutomaticMinMax == true)
					{
						minmax = this.Chart.Series.GetAxisMinMaxValues(AxisType.Left);
						minmax = CalculateMinMaxValue(minmax, this.Chart.LeftAxisControl);
						this.Chart.LeftAxisControl.SetMinMaxValues(minmax.Min, minmax.Max);
					}
					else
					{
						this.Chart.LeftAxisControl.SetMinMaxValues(leftaxis.Min, leftaxis.Max);
					}
				}
				else if (this.Chart.Site != null && this.Chart.Site.DesignMode == true)
				{
					this.Chart.LeftAxisControl.AxisVisible = true;
				}
				else if (this.Chart.Series.IsRightAxisVisible())
				{
					this.Chart.LeftAxisControl.AxisVisible = false;
				}
				else
				{
					this.Chart.LeftAxisControl.AxisVisible = true;
					this.Chart.LeftAxisControl.LabelVisible = false;
				}
			}

			//        right axis
			if (!rightaxis.Visible)
			{
				this.Chart.RightAxisControl.AxisVisible = false;
				if (this.Chart.RightAxisControl.AutomaticMinMax == true && this.Chart.Series.IsRightAxisVisible() == true)
				{
					minmax = this.Chart.Series.GetAxisMinMaxValues(AxisType.Right);
					minmax = CalculateMinMaxValue(minmax, this.Chart.RightAxisControl);
					this.Chart.RightAxisControl.SetMinMaxValues(minmax.Min, minmax.Max);
				}
				else
				{
					this.Chart.RightAxisControl.SetMinMaxValues(rightaxis.Min, rightaxis.Max);
				}
			}
			else
			{
				if (this.Chart.Series.IsRightAxisVisible())
				{
					this.Chart.RightAxisControl.AxisVisible = true;
					if (this.Chart.RightAxisControl.AutomaticMinMax == true)
					{
						minmax = this.Chart.Series.GetAxisMinMaxValues(AxisType.Right);
						minmax = CalculateMinMaxValue(minmax, this.Chart.RightAxisControl);
						this.Chart.RightAxisControl.SetMinMaxValues(minmax.Min, minmax.Max);
					}
					else
					{
						this.Chart.RightAxisControl.SetMinMaxValues(rightaxis.Min, rightaxis.Max);
					}
				}
				else if (this.Chart.Site != null && this.Chart.Site.DesignMode == true)
				{
					this.Chart.RightAxisControl.AxisVisible = true;
				}
				else
				{
					this.Chart.RightAxisControl.AxisVisible = false;
				}
			}

			//        top axis
			if (!topaxis.Visible)
			{
				this.Chart.TopAxisControl.AxisVisible = false;
				if (this.Chart.TopAxisControl.AutomaticMinMax == true && this.Chart.Series.IsTopAxisVisible() == true)
				{
					// Top and bottom ranges come from the data with no padding. If the settings
					// are reversed (Min above Max), the data range is swapped to match, so data
					// from 0 to 50 becomes Min 50, Max 0.
					minmax = this.Chart.Series.GetAxisMinMaxValues(AxisType.Top);
					// Check for swapped min/max values. (Used when axis reversed.)
					if (topaxis.Min > topaxis.Max)
					{
						Swap(ref minmax);
					}

					this.Chart.TopAxisControl.SetMinMaxValues(minmax.Min, minmax.Max);
				}
				else
				{
					this.Chart.TopAxisControl.SetMinMaxValues(topaxis.Min, topaxis.Max);
				}
			}
			else
			{
				if (this.Chart.Series.IsTopAxisVisible())
				{
					this.Chart.TopAxisControl.AxisVisible = true;
					if (this.Chart.TopAxisControl.AutomaticMinMax == true)
					{
						minmax = this.Chart.Series.GetAxisMinMaxValues(AxisType.Top);
						// Check for swapped min/max values. (Used when axis reversed.)
						if (topaxis.Min > topaxis.Max)
						{
							Swap(ref minmax);
						}
						this.Chart.TopAxisControl.SetMinMaxValues(minmax.Min, minmax.Max);
					}
					else
					{
						this.Chart.TopAxisControl.SetMinMaxValues(topaxis.Min, topaxis.Max);
					}
				}
				else if (this.Chart.Site != null && this.Chart.Site.DesignMode == true)
				{
					this.Chart.TopAxisControl.AxisVisible = true;
				}
				else
				{
					this.Chart.TopAxisControl.AxisVisible = false;
				}
			}

			//        bottom axis
			if (!bottomaxis.Visible)
			{
				this.Chart.BottomAxisControl.AxisVisible = false;
				if (this.Chart.BottomAxisControl.AutomaticMinMax == true && this.Chart.Series.IsBottomAxisVisible() == true)
				{
					minmax = this.Chart.Series.GetAxisMinMaxValues(AxisType.Bottom);
					// Check for swapped min/max values. (Used when axis reversed.)
					if (bottomaxis.Min > bottomaxis.Max)
					{
						Swap(ref minmax);
					}
					this.Chart.BottomAxisControl.SetMinMaxValues(minmax.Min, minmax.Max);
				}
				else
				{
					this.Chart.BottomAxisControl.SetMinMaxValues(bottomaxis.Min, bottomaxis.Max);
				}
			}
			else
			{
				if (this.Chart.Series.IsBottomAxisVisible())
				{
					this.Chart.BottomAxisControl.AxisVisible = true;
					this.Chart.BottomAxisControl.LabelVisible = bottomaxis.LabelVisible;
					if (this.Chart.BottomAxisControl.AutomaticMinMax == true)
					{
						minmax = this.Chart.Series.GetAxisMinMaxValues(AxisType.Bottom);
						// Check for swapped min/max values. (Used when axis reversed.)
						if (bottomaxis.Min > bottomaxis.Max)
						{
							Swap(ref minmax);
						}
						this.Chart.BottomAxisControl.SetMinMaxValues(minmax.Min, minmax.Max);
					}
					else
					{
						this.Chart.BottomAxisControl.SetMinMaxValues(bottomaxis.Min, bottomaxis.Max);
					}
				}
				else if (this.Chart.Site != null && this.Chart.Site.DesignMode == true)
				{
					this.Chart.BottomAxisControl.AxisVisible = true;
				}
				else if (this.Chart.Series.IsTopAxisVisible())
				{
					this.Chart.BottomAxisControl.AxisVisible = false;
				}
				else
				{
					this.Chart.BottomAxisControl.AxisVisible = true;
					this.Chart.BottomAxisControl.LabelVisible = false;
				}
			}
		}

		/// <summary>
		/// Adds up the heights that must fit stacked: the header's height plus its Y offset plus a
		/// 10-pixel gap (or 1 pixel with no header), the minimum heights of the top and bottom
		/// axes, one more pixel when the bottom axis shows, and the taller of the left and right
		/// minimums, since those two sit side by side.
		/// </summary>
		internal int GetChartMinHeight()
		{
			int minimumheight = 0;

			int leftheight;
			int rightheight;

			if (this.Chart.HeaderLabel.LabelVisible)
			{
				Rectangle rect;
				// A Graphics is created on the axis panel only to measure the header, and it is
				// disposed at once.
				using (Graphics gr = this.Chart.AxisPanel.CreateGraphics())
				{
					rect = this.Chart.HeaderLabel.CalculatePosition(gr);
				}
				minimumheight += rect.Height + rect.Y + 10;
			}
			else
			{
				minimumheight += 1;
			}
			minimumheight += this.Chart.TopAxisControl.GetAxisMinimumHeight();
			minimumheight += this.Chart.BottomAxisControl.GetAxisMinimumHeight();
			if (this.Chart.BottomAxisControl.AxisVisible)
			{
				minimumheight += 1;
			}

			leftheight = this.Chart.LeftAxisControl.GetAxisMinimumHeight();
			rightheight = this.Chart.RightAxisControl.GetAxisMinimumHeight();
			if (leftheight < rightheight)
			{
				minimumheight += rightheight;
			}
			else
			{
				minimumheight += leftheight;
			}

			return minimumheight;
		}

		/// <summary>
		/// The same sum across the control: the left and right minimum widths, one more pixel when
		/// the right axis shows, and the wider of the top and bottom minimums.
		/// </summary>
		internal int GetChartMinWidth()
		{
			int minimumwidth = 0;

			minimumwidth += this.Chart.LeftAxisControl.GetAxisMinimumWidth();
			minimumwidth += this.Chart.RightAxisControl.GetAxisMinimumWidth();
			if (this.Chart.RightAxisControl.AxisVisible)
			{
				minimumwidth += 1;
			}

			int topwidth = this.Chart.TopAxisControl.GetAxisMinimumWidth();
			int bottomwidth = this.Chart.BottomAxisControl.GetAxisMinimumWidth();
			if (topwidth < bottomwidth)
			{
				minimumwidth += bottomwidth;
			}
			else
			{
				minimumwidth += topwidth;
			}

			return minimumwidth;
		}

		internal void UserAxisControlResize(Graphics graphics)
		{
			int headerpositiony = 1;

			// DetermineAxisVisibility runs first, so the minimum sizes read below reflect which
			// axes now show and their new ranges.
			DetermineAxisVisibility();

			int topheight, topwidth, leftheight, leftwidth;
			int bottomheight, bottomwidth, rightheight, rightwidth;
			int axiswidth, axisheight, chartwidth, chartheight;

			if (this.Chart.HeaderLabel.LabelVisible)
			{
				// The header is centred across the axis panel width, clamped to x = 1 when it is
				// wider than the panel, and drawn at y = 3. Everything below then starts 13 pixels
				// past the header's measured height.
				int headerpositionx = (this.Chart.AxisPanel.Size.Width - this.Chart.HeaderLabel.CalculatePosition(graphics).Width) / 2;
				if (headerpositionx < 1)
				{
					headerpositionx = 1;
				}
				this.Chart.HeaderLabel.DrawLabel(headerpositionx, 3, graphics);
				headerpositiony = this.Chart.HeaderLabel.CalculatePosition(graphics).Height + 13;
			}
			topheight = this.Chart.TopAxisControl.GetAxisMinimumHeight();
			topwidth = this.Chart.TopAxisControl.GetAxisMinimumWidth();
			leftheight = this.Chart.LeftAxisControl.GetAxisMinimumHeight();
			leftwidth = this.Chart.LeftAxisControl.GetAxisMinimumWidth();
			bottomheight = this.Chart.BottomAxisControl.GetAxisMinimumHeight();
			bottomwidth = this.Chart.BottomAxisControl.GetAxisMinimumWidth();
			rightheight = this.Chart.RightAxisControl.GetAxisMinimumHeight();
			rightwidth = this.Chart.RightAxisControl.GetAxisMinimumWidth();

			// The left and right axes both get the larger of their two minimum heights, and the
			// top and bottom axes the larger of their two minimum widths, so opposite axes line
			// up.
			if (leftheight < rightheight)
			{
				leftheight = rightheight;
			}
			else
			{
				rightheight = leftheight;
			}

			if (topwidth < bottomwidth)
			{
				topwidth = bottomwidth;
			}
			else
			{
				bottomwidth = topwidth;
			}

			// In each placement below, axiswidth and axisheight hold the control's x and y.
			// SetBounds takes x, y, width, height, so chartwidth and chartheight swap roles
			// between calls. Each axis is drawn at once on a Graphics created for it.
			axiswidth = leftwidth;
			axisheight = headerpositiony;
			chartwidth = topheight;
			chartheight = this.Chart.AxisPanel.Size.Width - leftwidth - rightwidth;
			// Sizes are clamped to the axes' minimums, so on a small panel a control may extend
			// past the panel's edge rather than shrink below its minimum.
			if (chartheight < topwidth)
			{
				chartheight = topwidth;
			}

			this.Chart.TopAxisControl.SetBounds(axiswidth, axisheight, chartheight, chartwidth);
			using (Graphics gr = this.Chart.TopAxisControl.CreateGraphics())
			{
				this.Chart.TopAxisControl.DrawAxisToGraphicsAdapter(gr);
			}

			axiswidth = 0;
			axisheight = headerpositiony + topheight;
			chartwidth = leftwidth;
			chartheight = this.Chart.AxisPanel.Size.Height - axisheight - bottomheight;
			if (chartheight < leftheight)
			{
				chartheight = leftheight;
			}
			this.Chart.LeftAxisControl.SetBounds(axiswidth, axisheight, chartwidth, chartheight);
			using (Graphics gr = this.Chart.LeftAxisControl.CreateGraphics())
			{
				this.Chart.LeftAxisControl.DrawAxisToGraphicsAdapter(gr);
			}

			// The right axis sits one pixel in from the right edge, but never left of leftwidth +
			// bottomwidth, so on a narrow panel it does not overlap the left and bottom axes.
			axiswidth = this.Chart.AxisPanel.Size.Width - rightwidth - 1;
			axisheight = headerpositiony + topheight;
			chartwidth = rightwidth;
			chartheight = this.Chart.AxisPanel.Size.Height - axisheight - bottomheight;
			if (chartheight < rightheight)
			{
				chartheight = rightheight;
			}
			if (axiswidth < (leftwidth + bottomwidth))
			{
				axiswidth = leftwidth + bottomwidth;
			}
			this.Chart.RightAxisControl.SetBounds(axiswidth, axisheight, chartwidth, chartheight);
			using (Graphics gr = this.Chart.RightAxisControl.CreateGraphics())
			{
				this.Chart.RightAxisControl.DrawAxisToGraphicsAdapter(gr);
			}

			axiswidth = leftwidth;
			axisheight = this.Chart.AxisPanel.Size.Height - bottomheight - 1;
			chartwidth = bottomheight;
			chartheight = this.Chart.AxisPanel.Size.Width - leftwidth - rightwidth;
			if (chartheight < bottomwidth)
			{
				chartheight = bottomwidth;
			}
			// Likewise, the bottom axis is never placed above the header, top axis and left axis
			// heights added together.
			if (axisheight < (headerpositiony + topheight + leftheight))
			{
				axisheight = headerpositiony + topheight + leftheight;
			}
			this.Chart.BottomAxisControl.SetBounds(axiswidth, axisheight, chartheight, chartwidth);
			using (Graphics gr = this.Chart.BottomAxisControl.CreateGraphics())
			{
				this.Chart.BottomAxisControl.DrawAxisToGraphicsAdapter(gr);
			}

			// Last
			axiswidth = leftwidth;
			// The plot panel fills the space between the axes, one pixel smaller each way. For a
			// 400 by 300 panel with no header (headerpositiony 1), left 50, right 40, top 20 and
			// bottom 30, it is placed at (50, 21) with a size of 309 by 248.
			axisheight = headerpositiony + topheight;
			chartwidth = this.Chart.AxisPanel.Size.Height - axisheight - bottomheight - 1;
			chartheight = this.Chart.AxisPanel.Size.Width - leftwidth - rightwidth - 1;
			if (chartheight < topwidth)
			{
				chartheight = topwidth;
			}
			if (chartwidth < leftheight)
			{
				chartwidth = leftheight;
			}
			this.Chart.ChartPanel.SetBounds(axiswidth, axisheight, chartheight, chartwidth);

		}
		#endregion


		#region Public Functions

		/// <summary>
		/// Paints the plot panel: a one-pixel black border inside its bounds, then the grids so
		/// that series lie on top, then every series in collection order, so later series cover
		/// earlier ones.
		/// </summary>
		internal void DrawChartControl(Graphics graphics)
		{
			// Add border
			using (Pen pen = new Pen(Color.Black, 1))
			{
				graphics.DrawRectangle(pen, 0, 0, this.Chart.ChartPanel.Bounds.Width - 1, this.Chart.ChartPanel.Bounds.Height - 1);
			}

			DrawChartGrids(graphics);
			for (int loop = 0; loop < this.Chart.Series.SeriesCount; loop++)
			{
				// AsFound and AsLeft series draw their connecting line first and then their
				// markers and error bars over it. Switch types are laid out series by series
				// through DrawSwitchGraph, and any other type draws nothing.
				switch (this.Chart.Series[loop].SeriesType)
				{
					case Series_Type.Undefined:
						DrawUndefinedSeriesToChart(graphics, this.Chart.Series[loop]);
						break;

					case Series_Type.AsFound:
					case Series_Type.AsLeft:
						DrawUndefinedSeriesToChart(graphics, this.Chart.Series[loop]);
						DrawSeriesPointsToChart(graphics, this.Chart.Series[loop]);
						break;

					case Series_Type.SwitchAsFound:
					case Series_Type.SwitchAsLeft:
						DrawSwitchGraph(graphics, loop);
						break;

					default:
						break;
				}
			}
			graphics.Flush(FlushIntention.Flush);
		}

		/// constructor.
		public ChartClass(BxChartControl chart)
		{
			this.Chart = chart;
		}
		#endregion

		/// <summary>
		/// The owning control, whose axis controls, panels, header label and series collection
		/// every method here reads.
		/// </summary>
		private BxChartControl Chart;
	}
}
