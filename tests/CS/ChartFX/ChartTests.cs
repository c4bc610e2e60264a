using System;
using System.Drawing;
using SysaVo.ChartFX;
using SysaVo.ChartFX.Borders;
using Xunit;

namespace SR5500.Tests.CS.ChartFX
{
	public class ChartTests
	{
		private static Chart NewChart()
		{
			Chart chart = new Chart();
			chart.Size = new Size(320, 240);
			chart.BackColor = Color.White;
			chart.InsideColor = Color.White;
			chart.AxisY.Min = 0;
			chart.AxisY.Max = 10;
			return chart;
		}

		private static Bitmap Render(Chart chart)
		{
			Bitmap bmp = new Bitmap(chart.Width, chart.Height);
			chart.DrawToBitmap(bmp, new Rectangle(0, 0, chart.Width, chart.Height));
			return bmp;
		}

		/// <summary>True if a pixel of the colour lies within 2 pixels of (x, y).</summary>
		private static bool HasColorNear(Bitmap bmp, Color color, float x, float y)
		{
			for (int dx = -2; dx <= 2; dx++)
				for (int dy = -2; dy <= 2; dy++)
					if (bmp.GetPixel((int)x + dx, (int)y + dy).ToArgb() == color.ToArgb())
						return true;
			return false;
		}

		private static PointF PointOf(Chart chart, int point, int points, double value)
		{
			Rectangle plot = chart.PlotRectangle;
			return new PointF(plot.Left + plot.Width * (point + 0.5f) / points, (float)(plot.Bottom - value * plot.Height / 10));
		}

		private static void Fill(Chart chart)
		{
			chart.Series[0].Color = Color.Red;
			chart.Series[1].Color = Color.Blue;
			chart.Series[1].MarkerShape = MarkerShape.None;
			chart.OpenData(COD.Values, 2, 5);
			for (int p = 0; p < 5; p++)
			{
				chart.Value[0, p] = 1 + 2 * p;
				chart.Value[1, p] = 8;
			}
			chart.CloseData(COD.Values);
		}

		[Fact]
		public void TwoSeriesOfFiveValuesAreDrawnAlongTheirLines()
		{
			Chart chart = NewChart();
			Fill(chart);
			using (Bitmap bmp = Render(chart))
			{
				for (int p = 0; p < 5; p++)
				{
					PointF red = PointOf(chart, p, 5, 1 + 2 * p);
					PointF blue = PointOf(chart, p, 5, 8);
					Assert.True(HasColorNear(bmp, Color.Red, red.X, red.Y), "series 0, point " + p);
					Assert.True(HasColorNear(bmp, Color.Blue, blue.X, blue.Y), "series 1, point " + p);
				}
				// Between two points the line runs through their middle.
				PointF a = PointOf(chart, 1, 5, 3), b = PointOf(chart, 2, 5, 5);
				Assert.True(HasColorNear(bmp, Color.Red, (a.X + b.X) / 2, (a.Y + b.Y) / 2));
				Assert.False(HasColorNear(bmp, Color.Red, a.X, b.Y - 20));
			}
		}

		[Fact]
		public void BarsReachFromZeroAndHiddenPointsAreNotDrawn()
		{
			Chart chart = NewChart();
			Fill(chart);
			chart.Series[0].Gallery = Gallery.Bar;
			chart.Value[0, 2] = 1.0E+108;
			using (Bitmap bmp = Render(chart))
			{
				PointF top = PointOf(chart, 3, 5, 7);
				Assert.True(HasColorNear(bmp, Color.Red, top.X, top.Y + 3));
				Assert.True(HasColorNear(bmp, Color.Red, top.X, chart.PlotRectangle.Bottom - 3));
				PointF hidden = PointOf(chart, 2, 5, 5);
				Assert.False(HasColorNear(bmp, Color.Red, hidden.X, hidden.Y + 3));
			}
		}

		[Fact]
		public void ClearDataEmptiesTheChart()
		{
			Chart chart = NewChart();
			Fill(chart);
			chart.SerLeg[0] = "first";
			chart.ClearData(ClearDataFlag.Values);
			Assert.Equal(1.0E+108, chart.Value[0, 0]);
			Assert.Equal(Color.Red, chart.Series[0].Color);
			using (Bitmap bmp = Render(chart))
			{
				PointF p = PointOf(chart, 2, 5, 5);
				Assert.False(HasColorNear(bmp, Color.Red, p.X, p.Y));
			}
			chart.ClearData(ClearDataFlag.Everything);
			Assert.Equal(1, chart.NSeries);
			Assert.NotEqual(Color.Red, chart.Series[0].Color);
			Assert.Null(chart.SerLeg[0]);
		}

		[Fact]
		public void AxisScaleAndLabelFormatFollowTheAxisSettings()
		{
			Chart chart = NewChart();
			Axis axis = chart.Axis[4];
			Assert.Equal(5, chart.Axis.Count);
			axis.Min = -80;
			axis.Max = 30;
			Assert.False(axis.AutoScale);
			axis.Min = double.MaxValue;
			Assert.True(axis.AutoScale);
			axis.LabelsFormat.Format = AxisFormat.Number;
			axis.LabelsFormat.Decimals = 1;
			axis.LabelsFormat.Culture = System.Globalization.CultureInfo.InvariantCulture;
			Assert.Equal("-12.3", axis.LabelsFormat.FormatNumber(-12.34));
			axis.LabelsFormat.Format = AxisFormat.Percent;
			Assert.Equal(0.25, axis.LabelsFormat.ParseValue("25"));
		}

		[Fact]
		public void PercentValueShownInTheDataEditorParsesBack()
		{
			// The data editor shows a cell with FormatValue and reads the edited text back with ParseValue.
			ValueFormat format = NewChart().AxisY.SelectValueFormat(true);
			format.Format = AxisFormat.Percent;
			format.Culture = System.Globalization.CultureInfo.InvariantCulture;
			string text = format.FormatValue(0.3);
			Assert.Equal("30%", text);
			Assert.Equal(0.3, format.ParseValue(text), 10);
		}

		[Fact]
		public void GradientBackgroundFillsFromStartToEndColour()
		{
			GradientBackground gradient = new GradientBackground(GradientType.Horizontal);
			using (Bitmap bmp = new Bitmap(100, 20))
			{
				using (Graphics g = Graphics.FromImage(bmp))
					gradient.Draw(g, new Rectangle(0, 0, 100, 20), Color.Empty);
				Assert.True(bmp.GetPixel(1, 10).R > 230);
				Assert.True(bmp.GetPixel(98, 10).R < 25);
			}
		}
	}
}
