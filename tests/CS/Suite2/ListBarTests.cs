using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win;
using Infragistics.Win.UltraWinListBar;
using Xunit;

namespace SR5500.Tests.CS.Suite2
{
    [Collection("UltraLicense")]
    public class ListBarTests
    {
        [Fact]
        public void GroupAndItemAddedOnAFormAreReadBackAndLaidOut()
        {
            UltraLicenseProvider.GrantedForTests = true;
            try
            {
                using (var form = new Form { Size = new Size(300, 400) })
                using (var bar = new UltraListBar { Dock = DockStyle.Fill })
                {
                    form.Controls.Add(bar);
                    form.Show();
                    Group group = bar.Groups.Add("files", "Files");
                    Item item = group.Items.Add("readme", "Readme");
                    group.Selected = true;

                    Assert.Same(item, bar.Groups["files"].Items["readme"]);
                    Assert.ThrowsAny<System.ArgumentException>(() => bar.Groups.Add("files", "Again"));
                    Assert.Equal("Readme", bar.Groups["files"].Items[0].Text);

                    bar.UIElement.VerifyChildElements(true);
                    Assert.Same(item, bar.UIElement.GetDescendant(typeof(ItemUIElement)).GetContext(typeof(Item)));
                }
            }
            finally
            {
                UltraLicenseProvider.GrantedForTests = false;
            }
        }

        [Fact]
        public void ItemChangeIsReportedOnceAfterItsGroupJoinsTheBar()
        {
            UltraLicenseProvider.GrantedForTests = true;
            try
            {
                using (var bar = new UltraListBar())
                {
                    var group = new Group();
                    Item item = group.Items.Add("readme", "Readme");
                    bar.Groups.Add((object)group);
                    int changes = 0, groupChanges = 0;
                    group.Items.SubObjectPropChanged += info => changes++;
                    group.SubObjectPropChanged += info => groupChanges++;

                    item.Text = "Read me";
                    Assert.Equal(1, changes);
                    Assert.Equal(1, groupChanges);
                    group.Items.Remove(item);
                    changes = 0;
                    item.Text = "Gone";
                    Assert.Equal(0, changes);
                }
            }
            finally
            {
                UltraLicenseProvider.GrantedForTests = false;
            }
        }

        [Fact]
        public void LargeIconItemTextIsCentredInTheItem()
        {
            UltraLicenseProvider.GrantedForTests = true;
            try
            {
                using (var form = new Form { Size = new Size(300, 400) })
                using (var bar = new UltraListBar { Dock = DockStyle.Fill })
                {
                    form.Controls.Add(bar);
                    form.Show();
                    Group group = bar.Groups.Add("units", "Units");
                    group.Items.Add("unit1", "Unit 1");
                    group.Selected = true;

                    bar.UIElement.VerifyChildElements(true);
                    UIElement item = bar.UIElement.GetDescendant(typeof(ItemUIElement));
                    UIElement text = item.GetDescendant(typeof(ItemTextUIElement));
                    Assert.True(item.Rect.Left > 0, "the item area lies right of the group header");
                    Assert.InRange(text.Rect.Left + text.Rect.Right, item.Rect.Left + item.Rect.Right - 2, item.Rect.Left + item.Rect.Right + 2);
                }
            }
            finally
            {
                UltraLicenseProvider.GrantedForTests = false;
            }
        }
    }
}
