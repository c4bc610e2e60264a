using System.Drawing;
using System.Globalization;
using System.Linq;
using Infragistics.Win.UltraWinProgressBar;
using Xunit;

namespace SR5500.Tests.CS.Suite
{
    public class ProgressBarTests
    {
        [Fact]
        public void ProgressBarFillsToItsValueAndFormatsItsLabel()
        {
            using (var bar = new UltraProgressBar { Size = new Size(200, 20), FormatInfo = CultureInfo.InvariantCulture })
            {
                bar.Value = 25;
                ProgressBarUIElement element = StatusBarTests.Descendants(bar.UIElement).OfType<ProgressBarUIElement>().Single();
                Assert.InRange(element.FillRect.Width, element.RectInsideBorders.Width / 4 - 1, element.RectInsideBorders.Width / 4 + 1);
                Assert.Equal((0.25).ToString("P0", CultureInfo.InvariantCulture), element.LabelText);
                Assert.Throws<System.ArgumentOutOfRangeException>(() => bar.Value = 101);
            }
        }
    }
}
