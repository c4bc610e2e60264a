using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.UltraWinEditors.UltraWinCalc;
using Xunit;

namespace SR5500.Tests.CS.Suite2
{
    [Collection("UltraLicense")]
    public class EditorsTests
    {
        // Creates the control with the test's own licence grant and shows it on a form.
        private static T OnForm<T>(Form form) where T : Control, new()
        {
            UltraLicenseProvider.GrantedForTests = true;
            T control;
            try
            {
                control = new T();
            }
            finally
            {
                UltraLicenseProvider.GrantedForTests = false;
            }
            form.Controls.Add(control);
            form.Show();
            return control;
        }

        [Fact]
        public void TextEditorTakesItsTextAndRaisesValueChanged()
        {
            using (var form = new Form())
            {
                var editor = OnForm<UltraTextEditor>(form);
                int changes = 0;
                editor.ValueChanged += delegate { changes++; };
                editor.Text = "SR5500";
                Assert.Equal("SR5500", editor.Text);
                Assert.Equal(1, changes);
            }
        }

        [Fact]
        public void CheckEditorChecksAndCancelledChangeIsNotMade()
        {
            using (var form = new Form())
            {
                var check = OnForm<UltraCheckEditor>(form);
                check.Checked = true;
                Assert.Equal(CheckState.Checked, check.CheckState);
                check.BeforeCheckStateChanged += (s, e) => e.Cancel = true;
                check.Checked = false;
                Assert.True(check.Checked);
            }
        }

        [Fact]
        public void ColorPickerReadsBackTheColourItWasGiven()
        {
            using (var form = new Form())
            {
                var picker = OnForm<UltraColorPicker>(form);
                picker.Color = Color.FromArgb(0x12, 0x34, 0x56);
                Assert.Equal("#123456", picker.Text);
                Assert.Equal(Color.FromArgb(0x12, 0x34, 0x56).ToArgb(), picker.Color.ToArgb());
            }
        }

        [Fact]
        public void CurrencyEditorKeepsItsValueWithinMinAndMax()
        {
            using (var form = new Form())
            {
                var currency = OnForm<UltraCurrencyEditor>(form);
                currency.MaxValue = 100m;
                currency.Value = 12.5m;
                Assert.Equal(12.5m, currency.Value);
                Assert.ThrowsAny<System.Exception>(() => currency.Value = 150m);
                Assert.Equal(12.5m, currency.Value);
            }
        }

        [Fact]
        public void CurrencyEditorClearedWithNullTextTakesZero()
        {
            using (var form = new Form())
            {
                var currency = OnForm<UltraCurrencyEditor>(form);
                currency.Value = 12.5m;
                currency.Text = null;
                Assert.Equal(0m, currency.Value);
            }
        }

        [Fact]
        public void CalculatorHotTrackingResetLeavesASharedAppearanceAsItIs()
        {
            using (var form = new Form())
            {
                var calculator = OnForm<UltraCalculator>(form);
                var shared = new Infragistics.Win.Appearance();
                shared.BackColor = Color.Red;
                calculator.ButtonHotTrackingAppearance = shared;
                calculator.ResetButtonHotTrackingAppearance();
                Assert.Equal(Color.Red, shared.BackColor);
                Assert.False(calculator.HasButtonHotTrackingAppearance);
            }
        }

        [Fact]
        public void CalculatorWorksOutAKeySequenceLeftToRight()
        {
            using (var form = new Form())
            {
                var calculator = OnForm<UltraCalculator>(form);
                calculator.ParseString("12+3*2=");
                Assert.Equal(30m, calculator.DisplayValue);
                Assert.Equal("30", calculator.Text);
            }
        }
    }
}
