/*
 * Holds the chart legend as a LabelList of TextLabels, together with a placement style, a
 * visibility flag and a border color. Callers add, remove and restyle entries by index.
 * GetMinWidth and GetMinHeight size the legend area from the visible labels and the style, and
 * DrawLegend then paints into an area of that size. Drawing pairs label i with series[i] for its
 * symbol and color, so label indices must follow the order of the series collection.
 */
using System;
using System.Drawing;

namespace BxChartControlLibrary
{
	public class LegendClass
	{
		// member

		private LabelList List;
		private Legend_Type Type;
		private bool Visible;
		private Color Fore_Color;
		
		// properties

		public int LegendTextCount 
		{
			get {return List.Count;}
		}

		public string GetText(int index)
		{
			return List[index].LabelText;
		}

		public void SetText(int index, string text)
		{
			List[index].LabelText = text;
		}

		// methods
		public void Add(string text, Color color, Font font)
		{
			TextLabel newLabel = new TextLabel(text);
			newLabel.LabelFont = font;
			newLabel.LabelColor = color;
			List.AddLabel(newLabel);
		}

		public void Insert(int index, string text, Color color, Font font)
		{
			TextLabel newLabel = new TextLabel(text);
			newLabel.LabelFont = font;
			newLabel.LabelColor = color;
			List.Insert(index, newLabel);
		}

		public void Remove(int index)
		{
			List.Remove(index);
		}

		public void Clear()
		{
			List.Clear();
		}

		public Color GetLabelColor(int index)
		{
			return List[index].LabelColor;
		}


		public void SetLabelColor(int index, Color color)
		{
			List[index].LabelColor = color;
		}

		public void SetLabelFont(int index, Font font)
		{
			List[index].LabelFont = font;
		}

		/// <summary>
		/// Reads or toggles an entry's visibility. Hidden entries take no space in the size
		/// calculations and are skipped when drawing.
		/// </summary>
		public bool this[int index] 
		{
			get 
			{
				return List[index].LabelVisible;
			}
			set 
			{
				if(List[index].LabelVisible != value)
				{
					List[index].LabelVisible = value;
				}
			}
		}

		public Legend_Type LegendStyle 
		{
			get 
			{
				return Type;
			}
			set 
			{
				Type = value;
			}
		}

		public bool LegendVisible 
		{
			get 
			{
				return Visible;
			}
			set 
			{
				Visible = value;
			}
		}

		public Color ForeColor 
		{
			get 
			{
				return Fore_Color;
			}
			set 
			{
				Fore_Color = value;
			}
		}

		/// <summary>
		/// Width needed for one column, or for one horizontal cell, built from the widest visible
		/// label. Vertical styles add 27, because the symbol sits in the first 20 pixels before the
		/// label; Top and Bottom add 36. For example, a widest label of 50 gives 77 or 86. The
		/// result is 0 when the list is empty, when no label is visible, or when Type matches no
		/// case.
		/// </summary>
		public int GetMinWidth(Graphics graph)
		{
			if (List.Count < 1) 
			{
				return 0;
			}
			switch (Type) 
			{
				case Legend_Type.Left:
				case Legend_Type.Right:
				case Legend_Type.Float:
					if (!List.IsAnyLabelVisible()) 
					{
						return 0;
					}
					return List.GetMinWidth(graph) + 27;

				case Legend_Type.Top:
				case Legend_Type.Bottom:
					if (!List.IsAnyLabelVisible()) 
					{
						return 0;
					}
					return List.GetMinWidth(graph) + 36;
			}
			return 0;
		}

		public int GetMinHeight(Graphics graph, int maxWidth)
		{
			int minHeight = 0;

			if (List.Count < 1) 
			{
				return 0;
			}
			switch (Type) 
			{
				case Legend_Type.Left:
				case Legend_Type.Right:
				case Legend_Type.Float:
					if (!List.IsAnyLabelVisible()) 
					{
						return 0;
					}
					// Vertical styles stack the visible labels. Heights of 15, 15 and 15 give 45,
					// plus a 3-pixel margin, for a total of 48.
					for (int i = 0; i < List.Count; i++) 
					{
						if(List[i].LabelVisible)
						{
							minHeight += List[i].CalculatePosition(graph).Height;
						}
					}
					return minHeight + 3;

				case Legend_Type.Top:
				case Legend_Type.Bottom:
					// Horizontal styles lay out cells of the widest label width plus 30, starting
					// 3 pixels in. A row wraps when the next cell would pass maxWidth, and every
					// row is as tall as the tallest label. For example, with a cell of 80,
					// maxWidth 200 and three visible labels of height 15, the second cell wraps: 3
					// + 15 + 15 + 3 = 36.
					int width = 3;
					minHeight = 3;
					if (!List.IsAnyLabelVisible()) 
					{
						return 0;
					}
					for (int i = 0; i < List.Count; i++) 
					{
						if(List[i].LabelVisible)
						{
							width += List.GetMinWidth(graph) + 30;
							if (width + List.GetMinWidth(graph) + 30 > maxWidth) 
							{
								width = 3;
								if (i != (List.Count - 1)) 
								{
									minHeight += List.GetMinHeight(graph);
								}
							}
						}
					}
					minHeight += List.GetMinHeight(graph);
					return minHeight + 3;

			}
			return 0;
		}

		/// <summary>
		/// Draws a small marker, about 15 pixels wide, centred vertically on y and starting a few
		/// pixels right of x, so the label drawn at x + 20 does not overlap it. A type with no case
		/// draws nothing.
		/// </summary>
		private void DrawLegendSymbol(Graphics graph, int x, int y, Series_Type type, Color color)
		{
			switch (type)
			{
				case Series_Type.Undefined: // not defined, so draw a horizontal line.
				{
					using (Pen pen = new Pen(color, 4))
					{
						graph.DrawLine(pen, x + 8, y, x + 18, y);
					}
					break;
				}
				case Series_Type.AsFound: // an open circle
				{
					using (Pen pen = new Pen(color, 2))
					{
						graph.DrawEllipse(pen, x + 8, y - 4, 8, 8);
					} 
					break;
				}
				case Series_Type.AsLeft: // a closed circle
				{
					using (SolidBrush brush = new SolidBrush(color))
					{
						graph.FillEllipse(brush, x + 8, y - 4, 9, 9);
					}
					break;
				}
				case Series_Type.SwitchAsFound:
				case Series_Type.SwitchAsLeft:
				{
					using (Pen pen = new Pen(color, 3))
					{
						graph.DrawLine(pen, x + 5, y, x + 10, y);
						graph.DrawLine(pen, x + 16, y, x + 20, y);
						pen.Width = 2;
						graph.DrawLine(pen, x + 9, y, x + 16, y - 6);
					}
					break;
				}
			}


		}

		/// <summary>
		/// Stacks the visible entries from y = 1. Each symbol is centred on its own label's height,
		/// and y then advances by that height, which matches the sum computed by GetMinHeight.
		/// </summary>
		private void DrawVerticalLegend(Graphics g, BxSeriesCollection series, Size size)
		{
			int y = 1;
			for (int i = 0; i < List.Count; i++) 
			{
				// only draw the visible labels
				if(List[i].LabelVisible)
				{
					int vertical_center = y + List[i].CalculatePosition(g).Height / 2;
					DrawLegendSymbol(g, 0, vertical_center, series[i].SeriesType, series[i].LineColor);
					List[i].DrawLabel(20, y, g);

					y += List[i].CalculatePosition(g).Height;
				}
			}
		}

		/// <summary>
		/// Uses the same cell width and wrap test as GetMinHeight, with size.Width in place of
		/// maxWidth, so the rows drawn here follow the rows counted there.
		/// </summary>
		private void DrawHorizontalLegend(Graphics graphics, BxSeriesCollection series, Size size)
		{
			int x = 3;
			int y = 3;
			for (int i = 0; i < List.Count; i++) 
			{
				// only draw the visible labels

				if(List[i].LabelVisible)
				{
					int vertical_center = y + List[i].CalculatePosition(graphics).Height / 2;
					DrawLegendSymbol(graphics, x, vertical_center, series[i].SeriesType, series[i].LineColor);
					List[i].DrawLabel(20 + x, y, graphics);
					x += List.GetMinWidth(graphics) + 30;
					if (x + List.GetMinWidth(graphics) + 30 > size.Width) 
					{
						x = 3;
						y += List.GetMinHeight(graphics);
					}
				}
			}
		}

		/// <summary>
		/// Draws the legend in its own drawing area.
		/// </summary>
		public void DrawLegend(Graphics graphics, BxSeriesCollection seriesCollection, Size size)
		{
			// The border is drawn one pixel smaller than the area, so its right and bottom edges
			// stay inside the area.
			using (Pen forePen = new Pen(Fore_Color, 1))
			{
				graphics.DrawRectangle(forePen, 0, 0, size.Width - 1, size.Height - 1);
			}
			

			switch (Type) 
			{
				case Legend_Type.Left:
				case Legend_Type.Right:
				case Legend_Type.Float:
					this.DrawVerticalLegend(graphics, seriesCollection, size);
					break;
				case Legend_Type.Top:
				case Legend_Type.Bottom:
					this.DrawHorizontalLegend(graphics, seriesCollection, size);
					break;
			}
		}

		/// <summary>
		/// By default the legend is visible, placed on the right, and framed in black.
		/// </summary>
		public LegendClass()
		{
			List = new LabelList();
			Type = Legend_Type.Right;
			Visible = true;
			Fore_Color = Color.Black;
		}

	}
}
