using System.Windows.Forms;
using JalveVex.Windows.Forms.Magnetic;
using Xunit;

namespace SR5500.Tests.CS.Magnetic
{
    public class ShapeButtonTests
    {
        [Fact]
        public void CheckBoxButtonTogglesAndRadioButtonsExcludeEachOther()
        {
            using (var panel = new Panel())
            {
                var toggle = new Shape3DButton { Behaviour = ButtonBehaviour.CheckBox };
                toggle.PerformClick();
                Assert.True(toggle.Checked);
                toggle.PerformClick();
                Assert.False(toggle.Checked);

                var a = new Shape3DButton { Behaviour = ButtonBehaviour.RadioButton };
                var b = new Shape3DButton { Behaviour = ButtonBehaviour.RadioButton };
                panel.Controls.Add(a);
                panel.Controls.Add(b);
                a.PerformClick();
                b.PerformClick();
                Assert.False(a.Checked);
                Assert.True(b.Checked);

                b.Enabled = false;
                a.PerformClick();
                Assert.True(a.Checked);
            }
        }

        [Fact]
        public void ButtonsWithImageIndexNonePaintWithoutAnImage()
        {
            using (var images = new ImageList())
            {
                images.Images.Add(new System.Drawing.Bitmap(16, 16));
                foreach (MagneticButtonBase button in new MagneticButtonBase[] { new Shape3DButton(), new LabelButton(), new JalveVex.Windows.Forms.Magnetic.RadioButton() })
                    using (button)
                    using (var bmp = new System.Drawing.Bitmap(80, 24))
                    {
                        button.Size = bmp.Size;
                        button.Text = "Open";
                        button.ImageList = images;
                        button.ImageIndex = -1;
                        button.DrawToBitmap(bmp, new System.Drawing.Rectangle(0, 0, 80, 24));
                    }
            }
        }

        [Fact]
        public void GroupBoxCollapsesToItsCaptionAndExpandsBack()
        {
            using (var box = new MagneticGroupBox { AllowCollapse = true, Height = 120 })
            {
                box.IsCollapsed = true;
                Assert.True(box.Height < 40);
                box.IsCollapsed = false;
                Assert.Equal(120, box.Height);
            }
        }
    }
}
