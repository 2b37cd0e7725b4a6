/*
 * Data passed to hover handlers for the point under the cursor. A handler may set Handled to
 * suppress the tooltip, or HideSeriesTypeText to leave out its type line.
 */
namespace BxChartControlLibrary
{
	/// <summary>
	/// Summary description for MouseTopOfPointEventArgs.
	/// </summary>
	public class MouseTopOfPointEventArgs
	{
		public bool Handled;
		public bool HideSeriesTypeText;
		public BxSeries Series;
		public int PointIndex;
		public int Mouse_X;
		public int Mouse_Y;

		public MouseTopOfPointEventArgs(
			bool handled,
			BxSeries series,
			int pointIndex,
			int mouse_X,
			int mouse_Y)
		{
			Handled = handled;
			Series = series;
			PointIndex = pointIndex;
			Mouse_X = mouse_X;
			Mouse_Y = mouse_Y;
			HideSeriesTypeText = false;
		}
	}
}
