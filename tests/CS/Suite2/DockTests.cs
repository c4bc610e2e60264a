using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win.UltraWinDock;
using Xunit;

namespace SR5500.Tests.CS.Suite2
{
    [Collection("UltraLicense")]
    public class DockTests
    {
        [Fact]
        public void ControlAddedToALeftDockAreaIsPlacedInAWindowDockedLeftOnTheForm()
        {
            UltraDockManager manager;
            UltraLicenseProvider.GrantedForTests = true;
            try
            {
                manager = new UltraDockManager();
            }
            finally
            {
                UltraLicenseProvider.GrantedForTests = false;
            }

            using (var form = new Form { Size = new Size(600, 400) })
            using (manager)
            {
                manager.HostControl = form;
                form.Show();
                var box = new TextBox();
                DockAreaPane area = manager.DockAreas.Add(DockedLocation.DockedLeft);
                var pane = new DockableControlPane("log", "Log", box);
                area.Panes.Add(pane);
                Application.DoEvents();

                Assert.Same(pane, manager.PaneFromControl(box));
                Assert.IsType<DockableWindow>(box.Parent);
                Control dockingArea = box.Parent.Parent;
                Assert.Same(form, dockingArea.Parent);
                Assert.Equal(DockStyle.Left, dockingArea.Dock);
                Assert.True(box.Parent.Bounds.Height > 0 && box.Visible);
            }
        }
    }
}
