using System.Drawing;
using SysaVo.ChartFX.Borders;
using Xunit;

namespace SR5500.Tests.CS.ChartFX
{
	public class BordersTests
	{
		[Fact]
		public void GradientWithOnlyColorToSetEndsInThatColour()
		{
			GradientBackground gradient = new GradientBackground(GradientType.Horizontal);
			gradient.ColorTo = Color.Red;
			using (Bitmap bmp = new Bitmap(100, 20))
			{
				using (Graphics g = Graphics.FromImage(bmp))
					gradient.Draw(g, new Rectangle(0, 0, 100, 20), Color.Empty);
				Color start = bmp.GetPixel(1, 10), end = bmp.GetPixel(98, 10);
				Assert.True(start.R > 230 && start.G > 230, "start " + start);
				Assert.True(end.R > 230 && end.G < 25, "end " + end);
			}
		}
	}
}
