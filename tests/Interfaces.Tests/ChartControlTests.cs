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
                form.StartPosition = FormStartPosition.Manual;
                form.Location = new Point(100, 100);
                form.Show();

                // Other test assemblies share the display: a window of theirs may cover this one
                // for a moment, so the capture is retried a few times.
                int left = 0, right = 0;
                for (int attempt = 0; attempt < 5 && (left <= 50 || right <= 50); attempt++)
                {
                    form.BringToFront();
                    form.Refresh();
                    for (int i = 0; i < 10; i++)
                        Application.DoEvents();
                    using (var bitmap = new Bitmap(400, 300))
                    {
                        using (Graphics g = Graphics.FromImage(bitmap))
                            g.CopyFromScreen(form.PointToScreen(Point.Empty), Point.Empty, bitmap.Size);
                        left = CountRed(bitmap, 0, 200);
                        right = CountRed(bitmap, 200, 400);
                    }
                }
                // The rising line crosses the plot area: red pixels in its left and right halves.
                Assert.True(left > 50, "red pixels left: " + left);
                Assert.True(right > 50, "red pixels right: " + right);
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
