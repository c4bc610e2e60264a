using System;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using Infragistics.Shared;
using Infragistics.Win;
using Infragistics.Win.UltraWinProgressBar;
using Infragistics.Win.UltraWinStatusBar;
using Xunit;

namespace SR5500.Tests.CS.Suite
{
    // Tests that set or rely on the licence stand-in's test grant share this collection, so they never run at the same time.
    [Collection("UltraLicense")]
    public class StatusBarTests
    {
        private static UltraStatusBar CreateBar()
        {
            UltraLicenseProvider.GrantedForTests = true;
            try
            {
                return new UltraStatusBar();
            }
            finally
            {
                UltraLicenseProvider.GrantedForTests = false;
            }
        }

        private static Bitmap Render(UltraStatusBar bar)
        {
            var bitmap = new Bitmap(bar.Width, bar.Height);
            using (Graphics g = Graphics.FromImage(bitmap))
                bar.UIElement.Draw(g, bar.ClientRectangle, false, AlphaBlendMode.Default);
            return bitmap;
        }

        [Fact]
        public void PanelsShowTheirTextAndTheProgressPanelItsValue()
        {
            using (UltraStatusBar bar = CreateBar())
            {
                bar.Size = new Size(400, 24);
                var first = new UltraStatusPanel { Text = "Alpha", SizingMode = PanelSizingMode.Automatic };
                var red = new Infragistics.Win.Appearance();
                red.ForeColor = Color.Red;
                var second = new UltraStatusPanel { Text = "Beta", SizingMode = PanelSizingMode.Automatic, Appearance = red };
                var progress = new UltraStatusPanel { Style = PanelStyle.ProgressBar, SizingMode = PanelSizingMode.Spring };
                bar.Panels.AddRange(new[] { first, second, progress });
                progress.ProgressBarInfo.Value = 50;

                using (Bitmap bitmap = Render(bar))
                {
                    string[] texts = Descendants(bar.UIElement).OfType<TextUIElement>().Select(t => t.Text).ToArray();
                    Assert.Equal(new[] { "Alpha", "Beta" }, texts);
                    TextUIElement alpha = Descendants(bar.UIElement).OfType<TextUIElement>().First();
                    Assert.True(CountPixels(bitmap, alpha.Rect, c => c.GetBrightness() < 0.3f) > 5, "panel text is drawn");
                    TextUIElement beta = Descendants(bar.UIElement).OfType<TextUIElement>().Last();
                    Assert.True(CountPixels(bitmap, beta.Rect, c => c.R > 150 && c.G < 100 && c.B < 100) > 5, "the panel's own fore colour is used");
                    Assert.Equal(0, CountPixels(bitmap, alpha.Rect, c => c.R > 150 && c.G < 100 && c.B < 100));

                    ProgressBarUIElement element = Descendants(bar.UIElement).OfType<ProgressBarUIElement>().Single();
                    Rectangle inner = element.RectInsideBorders;
                    Assert.InRange(element.FillRect.Width, inner.Width / 2 - 1, inner.Width / 2 + 1);
                    Color highlight = SystemColors.Highlight;
                    Assert.Equal(highlight.ToArgb(), bitmap.GetPixel(inner.X + 2, inner.Bottom - 2).ToArgb());
                    Assert.NotEqual(highlight.ToArgb(), bitmap.GetPixel(inner.Right - 2, inner.Bottom - 2).ToArgb());
                }
            }
        }

        [Fact]
        public void SpringPanelTakesTheWidthThatAutomaticPanelsLeave()
        {
            using (UltraStatusBar bar = CreateBar())
            {
                bar.Size = new Size(500, 24);
                var text = new UltraStatusPanel { Text = "Unit 1", SizingMode = PanelSizingMode.Automatic };
                var spring = new UltraStatusPanel { Text = "Ready", SizingMode = PanelSizingMode.Spring };
                bar.Panels.AddRange(new[] { text, spring });
                bar.UIElement.VerifyChildElements();

                PanelUIElement[] panels = Descendants(bar.UIElement).OfType<PanelUIElement>().ToArray();
                Assert.Equal(text.AutoSizeWidth, panels[0].Rect.Width);
                Assert.True(panels[1].Rect.Right >= bar.Width - 20, "the spring panel reaches the size grip");

                text.Visible = false;
                bar.UIElement.VerifyChildElements();
                Assert.Single(Descendants(bar.UIElement).OfType<PanelUIElement>());
            }
        }

        [Fact]
        public void WithoutALicenceCreatingTheStatusBarThrows()
        {
            Assert.False(UltraLicenseProvider.GrantedForTests);
            Assert.Throws<LicenseException>(() => new UltraStatusBar());
        }

        internal static System.Collections.Generic.IEnumerable<UIElement> Descendants(UIElement element)
        {
            element.VerifyChildElements();
            foreach (UIElement child in element.ChildElements)
            {
                if (child == null)
                    continue;
                yield return child;
                foreach (UIElement descendant in Descendants(child))
                    yield return descendant;
            }
        }

        private static int CountPixels(Bitmap bitmap, Rectangle rect, Func<Color, bool> test)
        {
            int count = 0;
            for (int x = Math.Max(0, rect.Left); x < Math.Min(bitmap.Width, rect.Right); x++)
                for (int y = Math.Max(0, rect.Top); y < Math.Min(bitmap.Height, rect.Bottom); y++)
                    if (test(bitmap.GetPixel(x, y)))
                        count++;
            return count;
        }
    }
}
