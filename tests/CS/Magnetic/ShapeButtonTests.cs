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
