using System.Drawing;
using System.Windows.Forms;
using BxChartControlLibrary;
using Xunit;

namespace Interfaces.Tests
{
    public class ChartControlTests
    {
        // Mono's metafile recording keeps no drawing, so the painted chart is read back from the
        // (Xvfb) screen into a bitmap.
        [Fact]
        public void ChartDrawsASeriesIntoABitmap()
        {
            using (var form = new Form())
            {
                form.ClientSize = new Size(400, 300);
                var chart = new BxChartControl { Dock = DockStyle.Fill, LegendVisible = false };
                form.Controls.Add(chart);
                var series = new BxSeries { LineColor = Color.Red, LineWidth = 3 };
                series.AddPoint(0.0, 0.0);
                series.AddPoint(10.0, 10.0);
                chart.SeriesCollection.AddSeries(series);
                form.Show();
                form.Refresh();
                for (int i = 0; i < 10; i++)
                    Application.DoEvents();

                using (var bitmap = new Bitmap(400, 300))
                {
                    using (Graphics g = Graphics.FromImage(bitmap))
                        g.CopyFromScreen(form.PointToScreen(Point.Empty), Point.Empty, bitmap.Size);
                    // The rising line crosses the plot area: red pixels in its left and right halves.
                    Assert.True(CountRed(bitmap, 0, 200) > 50);
                    Assert.True(CountRed(bitmap, 200, 400) > 50);
                }
            }
        }

        private static int CountRed(Bitmap bitmap, int fromX, int toX)
        {
            int count = 0;
            for (int x = fromX; x < toX; x++)
                for (int y = 0; y < bitmap.Height; y++)
                {
                    Color c = bitmap.GetPixel(x, y);
                    if (c.R > 200 && c.G < 80 && c.B < 80)
                        count++;
                }
            return count;
        }
    }
}
