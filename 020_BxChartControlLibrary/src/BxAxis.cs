using System;
using System.Drawing;


namespace BxChartControlLibrary
{
	public class BxAxis
	{
		#region Constant definitions
		/// <summary>
		/// Tick length in pixels. Value labels start 2 pixels past the tick, and the name label
		/// starts 8 pixels past those.
		/// </summary>
		private const int TickLenght = 10;
		private const int NumberOffset = TickLenght + 2;
		private const int LabelOffset = NumberOffset + 8;
		#endregion

		private BxAxisControl Axis;
		private LabelList TickLabels;
		private int TickCount;
		
		/// <summary>
		/// Reads the number of labels now laid out, which can be lower than the set value after
		/// overlap reduction. Writes are held to 2..100.
		/// </summary>
		internal int GetSetTickCount
		{ 
			get { return TickLabels.Count; }
			set 
			{
				if (value < 2)
				{
					TickCount = 2;
					return;
				}
				if (value > 100)
				{
					TickCount = 100;
					return;
				}
				//for the purpose of optimazation TickLabels are not initialized here but in paint code
				//if space requirements are larger then available space, the other method tries to align labels
				TickCount = value;
			}
		}

		internal int GetComponentMinimumHeight(Graphics graphics)
		{
			//if axis is no visible return 0 
			if(Axis.AxisVisible == false)
				return 0;
			
			//for bottom and top axis the minimum number must be calculated by using actual labels size
			if (Axis.Type == AxisType.Bottom || Axis.Type == AxisType.Top)
			{
				if(Axis.NameLabel.LabelVisible == false)
					return TickLabels.GetMinHeight(graphics)+NumberOffset;
				return TickLabels.GetMinHeight(graphics)+Axis.NameLabel.CalculatePosition(graphics).Height+LabelOffset;
			}

			//for other two axes the first and lastlabel height is the minimum required space because of X axis possition
			return TickLabels[0].CalculatePosition(graphics).Height + TickLabels[TickLabels.Count-1].CalculatePosition(graphics).Height + 3;
		}
		internal int GetComponentMinimumWidth(Graphics graphics)
		{
			//if axis is no visible return 0 
			if(Axis.AxisVisible == false)
				return 0;
			
			//for left and right axes the minimum number must be calculated by using actual labels size
			if (Axis.Type == AxisType.Bottom || Axis.Type == AxisType.Top)
			{
				//for other two axes the first and lastlabel height is the minimum required space because of X axis possition
				return TickLabels[0].CalculatePosition(graphics).Width + TickLabels[TickLabels.Count-1].CalculatePosition(graphics).Width + 3;
			}

			if(Axis.NameLabel.LabelVisible == false)
				return TickLabels.GetMinWidth(graphics)+NumberOffset;
			return TickLabels.GetMinWidth(graphics)+Axis.NameLabel.CalculatePosition(graphics).Width+LabelOffset;
		}

		public int ValuePosition(int index)
		{
			if (index < 0 || index >= TickLabels.Count)
				throw new IndexOutOfRangeException();
			return TickLabels[index].Placement;
		}

		public Rectangle LabelPosition(Graphics graphics)
		{
			return Axis.NameLabel.CalculatePosition(graphics);
		}

		public Rectangle GetValuePosition(Graphics graphics, int index)
		{
			return TickLabels[index].CalculatePosition(graphics);
		}
		#region Methods

		#region Drawing
		/// <summary>
		/// Calculates tick and label size.
		/// </summary>
		private void InitializeTickLabels(Graphics graphics, int count)
		{
			TickLabels.Clear();
			if (count < 2)
				count = 2;
			if (Axis.TimeAxis == false)//number axis
			{
				for (int i = 0; i < count; i++)
				{
					// Ticks are spaced evenly in value: with Min 0, Max 1 and count 5 the values
					// are 0, 0.25, 0.5, 0.75 and 1. count is at least 2 here, so count-1 is never
					// zero.
					double value = ((Axis.MaxValue - Axis.MinValue)/(count-1))*i + Axis.MinValue;
					TextLabel tickLabel = new TextLabel();
					
					tickLabel.SetLabel(value.ToString(Axis.ValueFormatString), Axis.Font, Axis.ForeColor,Axis.rotateValues);
					TickLabels.AddLabel(tickLabel);
				}
			}
			else//time axis
			{
				for (int i = 0; i < count; i++)
				{
					double value = ((Axis.MaxValue - Axis.MinValue)/(count-1))*i + Axis.MinValue;
					// On a time axis Min and Max hold DateTime ticks, so each interpolated value
					// is cast back to a tick count; a value outside the DateTime range throws
					// here.
					DateTime dtValue = new DateTime((long)value);
					TextLabel tickLabel = new TextLabel();
					tickLabel.SetLabel(dtValue.ToString(Axis.ValueFormatString), Axis.Font, Axis.ForeColor,Axis.rotateValues);
					TickLabels.AddLabel(tickLabel);
				}
			}
		}

		/// <summary>
		/// Expects the first and last Placement to be set by the caller. It fills the inner
		/// positions, then while any two labels collide it rebuilds the list with one label fewer
		/// and recurses, stopping at two labels.
		/// </summary>
		private void CalculatePositions(Graphics graphics)
		{
			//calculates tick positions on axis scale.
			double firstPosition = TickLabels[0].Placement;
			double lastPosition  = TickLabels[TickLabels.Count-1].Placement;

			for (int i = 1; i < TickLabels.Count-1; i++)
			{
				if (Axis.Type == AxisType.Top || Axis.Type == AxisType.Bottom)
					TickLabels[i].Placement = (int)(((lastPosition-firstPosition)/(TickLabels.Count-1))*i+firstPosition);
				else
					TickLabels[i].Placement = (int)((firstPosition-lastPosition)/(TickLabels.Count-1)*(TickLabels.Count-1-i)+lastPosition);
			}
			
			// Two labels are only the end values, which the caller has already separated, so no
			// overlap check is needed.
			if (TickLabels.Count <= 2)
				return;
			
			//calculates positions so that labels do not overlap. if overlaps
			//reduces number of labels and moves them so that they can fit on selected size
			for (int j = 0; j < TickLabels.Count; j++)
				for (int k = j+1; k < TickLabels.Count; k++)
				{
					if ((TickLabels[j].Placement >= 0) && (TickLabels[k].Placement >= 0))
					{
						if (Axis.Type == AxisType.Top || Axis.Type == AxisType.Bottom) 
						{
							// A one pixel gap is needed between the right edge of label j and the
							// start of label k, or the pair counts as overlapping.
							if (TickLabels[j].Placement + TickLabels[j].CalculatePosition(graphics).Width + 1 >= TickLabels[k].Placement)
							{
								// Rebuilding clears every Placement, so the saved end positions
								// are restored before recursing.
								InitializeTickLabels(graphics,TickLabels.Count-1);
								TickLabels[0].Placement = (int)firstPosition;
								TickLabels[TickLabels.Count-1].Placement = (int)lastPosition;
								CalculatePositions(graphics);
							}
						}
						else
						{
							// Indices are mirrored because on vertical axes index 0 is at the
							// bottom and heights are measured downward from the top label.
							if (TickLabels[TickLabels.Count-1-j].Placement + TickLabels[TickLabels.Count-1-j].CalculatePosition(graphics).Height + 1 >= TickLabels[TickLabels.Count-1-k].Placement)
							{
								InitializeTickLabels(graphics,TickLabels.Count-1);
								TickLabels[0].Placement = (int)firstPosition;
								TickLabels[TickLabels.Count-1].Placement = (int)lastPosition;
								CalculatePositions(graphics);
							}
						}
					}
				}
		}

		/// <summary>
		/// Puts the name label outside the value labels on the side away from the chart, centred
		/// along the axis and kept at least 2 pixels from the start.
		/// </summary>
		private void DrawAxisLabel(Graphics graphics)
		{
			int minHeight = TickLabels.GetMinHeight(graphics);
			int minWidth  = TickLabels.GetMinWidth (graphics);

			int xCoord;
			int yCoord;
			if (Axis.Type == AxisType.Bottom)
			{
				xCoord = (Axis.Size.Width - Axis.NameLabel.CalculatePosition(graphics).Width)/2;
				if (xCoord < 2)
					xCoord = 2;
				yCoord = minHeight + LabelOffset;

				Axis.NameLabel.DrawLabel(xCoord,yCoord,graphics);
			}
			else if (Axis.Type == AxisType.Top)
			{
				xCoord = (Axis.Size.Width - Axis.NameLabel.CalculatePosition(graphics).Width)/2;
				if (xCoord < 2)
					xCoord = 2;

				// The top axis stacks from its bottom edge upward, so the label's own height is
				// subtracted as well.
				yCoord = Axis.Size.Height - minHeight - LabelOffset - Axis.NameLabel.CalculatePosition(graphics).Height; 

				Axis.NameLabel.DrawLabel(xCoord,yCoord,graphics);
			}
			else if (Axis.Type == AxisType.Left)
			{
				xCoord = Axis.Size.Width - minWidth - LabelOffset - Axis.NameLabel.CalculatePosition(graphics).Width; 
				
				yCoord = (Axis.Size.Height - Axis.NameLabel.CalculatePosition(graphics).Height)/2;
				if (yCoord < 2)
					yCoord = 2;

				Axis.NameLabel.DrawLabel(xCoord,yCoord,graphics);
			}
			else if (Axis.Type == AxisType.Right)
			{
				xCoord = minWidth  + LabelOffset;
				
				yCoord = (Axis.Size.Height - Axis.NameLabel.CalculatePosition(graphics).Height)/2;
				if (yCoord < 2)
					yCoord = 2;

				Axis.NameLabel.DrawLabel(xCoord,yCoord,graphics);
			}
			
		}

		/// <summary>
		/// Tick labels are rebuilt from TickCount on every paint, so GetSetTickCount, ValuePosition
		/// and hit testing show the last drawn layout.
		/// </summary>
		public void DrawAxis(Graphics graphics)
		{
			SolidBrush axisBrush = new SolidBrush(Axis.ForeColor);
			
			Pen axisPen = new Pen(Axis.ForeColor, Axis.GridPen.Width);
			
			try
			{
				//align tick labels and initialize array
				InitializeTickLabels(graphics,TickCount);
				//draw axis label
				DrawAxisLabel(graphics);

				int lastIndex   = TickLabels.Count-1;
				int firstWidth  = TickLabels[0].CalculatePosition(graphics).Width;
				int firstHeight = TickLabels[0].CalculatePosition(graphics).Height;
				int lastWidth   = TickLabels[lastIndex].CalculatePosition(graphics).Width;
				int lastHeight  = TickLabels[lastIndex].CalculatePosition(graphics).Height;
				
				//calculate points in axis, that corespond to the same value position on other axis
				//bottom axis - top axis or left axis - right axis
				//then calculates positions so that all labels can fit on axis length and draw them

				//draw bottom scale values
				if (Axis.Type == AxisType.Bottom)
				{
					// The end labels are kept half their width plus 2 pixels inside the control,
					// so the text is not clipped at either edge.
					TickLabels[0].Placement			= firstWidth/2+2;
					TickLabels[lastIndex].Placement = Axis.Size.Width-lastWidth/2-2;
					//let them overlap a bit
					if (TickLabels[lastIndex].Placement <= TickLabels[0].Placement+firstWidth+2)
						TickLabels[lastIndex].Placement = TickLabels[0].Placement + firstWidth+3;
					
					//initialize tick positions and names
					CalculatePositions(graphics);
				
					for (int i = 0; i < TickLabels.Count; i++)
					{
						// A negative Placement marks a label left out by the layout; it gets
						// neither a tick nor text.
						if (TickLabels[i].Placement >= 0)
						{
							graphics.DrawLine(axisPen,TickLabels[i].Placement,0,TickLabels[i].Placement,TickLenght);
							TickLabels[i].DrawLabel(TickLabels[i].Placement - TickLabels[i].CalculatePosition(graphics).Width/2,NumberOffset,graphics);
						}
					}

					//draw main zero line so that it can be distinguished from the other grid lines
					if (Axis.ZeroLineWidthIncrease > 0.0f && (Axis.MinimumValue <= 0) && (Axis.MaximumValue >= 0))
					{
						// Raising the pen width is fine here because every later draw in this call
						// uses the thick pen, and the pen is disposed at the end.
						axisPen.Width += Axis.ZeroLineWidthIncrease; //draw thicker line
						int pos = Axis.CalcPositionOnAxis(0);
						graphics.DrawLine(axisPen,pos,0,pos,TickLenght);
					}
				}
				//draw top scale values
				else if (Axis.Type == AxisType.Top)
				{
					TickLabels[0].Placement			= firstWidth/2+2;
					TickLabels[lastIndex].Placement = Axis.Size.Width-lastWidth/2-2;
					//let them overlap a bit
					if (TickLabels[lastIndex].Placement <= TickLabels[0].Placement+firstWidth+2)
						TickLabels[lastIndex].Placement = TickLabels[0].Placement + firstWidth+3; 
					//initialize tick positions and names
					CalculatePositions(graphics);
				
					for (int i = 0; i < TickLabels.Count; i++)
					{
						if (TickLabels[i].Placement >= 0)
						{
							graphics.DrawLine(axisPen,TickLabels[i].Placement,Axis.Size.Height-TickLenght,TickLabels[i].Placement,Axis.Size.Height);
							TickLabels[i].DrawLabel(TickLabels[i].Placement - TickLabels[i].CalculatePosition(graphics).Width/2,
								Axis.Size.Height-NumberOffset-TickLabels[i].CalculatePosition(graphics).Height,graphics);
						}
					}
					//draw main zero line so that it can be distinguished from the other grid lines
					if (Axis.ZeroLineWidthIncrease  > 0.0f && Axis.MinimumValue <= 0 && Axis.MaximumValue >= 0)
					{
						axisPen.Width += Axis.ZeroLineWidthIncrease; //draw thicker line
						int pos = Axis.CalcPositionOnAxis(0);
						graphics.DrawLine(axisPen,pos,Axis.Size.Height-TickLenght,pos,Axis.Size.Height);
					}
				}
				//draw left scale values
				else if (Axis.Type == AxisType.Left)
				{
					// On vertical axes index 0, the minimum, is at the bottom, so its y position
					// is the larger one.
					TickLabels[0].Placement			     = Axis.Size.Height-firstHeight/2-2;
					TickLabels[lastIndex].Placement      = lastHeight/2+2;
					if (TickLabels[0].Placement <= TickLabels[lastIndex].Placement+lastHeight+2)
						TickLabels[0].Placement = TickLabels[lastIndex].Placement + lastHeight+3;

					//initialize tick positions and names
					CalculatePositions(graphics);
				
					for (int i = 0; i < TickLabels.Count; i++)
					{
						if (TickLabels[i].Placement >= 0)
						{
							graphics.DrawLine(axisPen,Axis.Size.Width-TickLenght,TickLabels[i].Placement,Axis.Size.Width,TickLabels[i].Placement);
							TickLabels[i].DrawLabel(Axis.Size.Width-NumberOffset-TickLabels[i].CalculatePosition(graphics).Width,
								TickLabels[i].Placement-TickLabels[i].CalculatePosition(graphics).Height/2,graphics);
						}
					}

					//draw main zero line so that it can be distinguished from the other grid lines
					if (Axis.ZeroLineWidthIncrease > 0.0f && Axis.MinimumValue <= 0 && Axis.MaximumValue >= 0)
					{
						axisPen.Width += Axis.ZeroLineWidthIncrease; //draw thicker line
						int pos = Axis.CalcPositionOnAxis(0);
						graphics.DrawLine(axisPen,Axis.Size.Width-TickLenght,pos,Axis.Size.Width,pos);
					}
				}
				//draw right scale values
				else if (Axis.Type == AxisType.Right)
				{
					TickLabels[0].Placement			     = Axis.Size.Height-firstHeight/2-2;
					TickLabels[lastIndex].Placement      = lastHeight/2+2;
					if (TickLabels[0].Placement <= TickLabels[lastIndex].Placement+lastHeight+2)
						TickLabels[0].Placement = TickLabels[lastIndex].Placement + lastHeight+3;

					//initialize tick positions and names
					CalculatePositions(graphics);
				
					for (int i = 0; i < TickLabels.Count; i++)
					{
						if (TickLabels[i].Placement >= 0)
						{
							graphics.DrawLine(axisPen,0,TickLabels[i].Placement,TickLenght,TickLabels[i].Placement);
							TickLabels[i].DrawLabel(NumberOffset,TickLabels[i].Placement-TickLabels[i].CalculatePosition(graphics).Height/2,graphics);
						}
					}

					//draw main zero line so that it can be distinguished from the other grid lines
					if (Axis.ZeroLineWidthIncrease > 0.0f && Axis.MinimumValue <= 0 && Axis.MaximumValue >= 0)
					{
						axisPen.Width += Axis.ZeroLineWidthIncrease; //draw thicker line
						int pos = Axis.CalcPositionOnAxis(0);
						graphics.DrawLine(axisPen,0,pos,TickLenght,pos);
					}
				}
				graphics.Flush();
			}
			finally
			{
				axisBrush.Dispose();
				axisPen.Dispose();
			}
		}
		#endregion
		#endregion

		#region Constructor
		/// <summary>
		/// Builds an initial label list straight away so size queries made before the first paint
		/// have labels to measure.
		/// </summary>
		public BxAxis(BxAxisControl control)
		{
			Axis = control;
			TickCount = 7;
			TickLabels = new LabelList();
			using (Graphics g = control.CreateGraphics()){
				InitializeTickLabels(g,TickCount);
			}
		}
		#endregion
	}
}
