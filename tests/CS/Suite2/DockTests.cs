using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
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

        [Fact]
        public void LoadedLayoutKeepsItsDefaultGroupSettingsWhenItsPaneSettingsAreDefault()
        {
            using (UltraDockManager source = NewManager())
            using (UltraDockManager target = NewManager())
            using (var stream = new MemoryStream())
            {
                source.DefaultGroupSettings.TabLocation = Location.Bottom;
                source.SaveAsBinary(stream);
                stream.Position = 0;

                target.LoadFromBinary(stream);

                Assert.Equal(Location.Bottom, target.DefaultGroupSettings.TabLocation);
            }
        }

        [Fact]
        public void RemovingADockAreaGivesEachOfItsControlsBackToTheForm()
        {
            using (var form = new Form { Size = new Size(600, 400) })
            using (UltraDockManager manager = NewManager())
            {
                manager.HostControl = form;
                form.Show();
                var first = new TextBox();
                var second = new TextBox();
                DockAreaPane area = manager.DockAreas.Add(DockedLocation.DockedLeft);
                area.Panes.Add(new DockableControlPane("first", "First", first));
                area.Panes.Add(new DockableControlPane("second", "Second", second));
                Application.DoEvents();

                manager.DockAreas.Remove(area);

                Assert.False(first.IsDisposed || second.IsDisposed);
                Assert.Same(form, first.Parent);
                Assert.Same(form, second.Parent);
            }
        }

        [Fact]
        public void PaneRepositionedWithinAnotherDockAreaMovesThere()
        {
            using (var form = new Form { Size = new Size(600, 400) })
            using (UltraDockManager manager = NewManager())
            {
                manager.HostControl = form;
                form.Show();
                var box = new TextBox();
                DockAreaPane left = manager.DockAreas.Add(DockedLocation.DockedLeft);
                DockAreaPane right = manager.DockAreas.Add(DockedLocation.DockedRight);
                var pane = new DockableControlPane("log", "Log", box);
                left.Panes.Add(pane);
                right.Panes.Add(new DockableControlPane("notes", "Notes", new TextBox()));
                Application.DoEvents();

                pane.RepositionToPane(right, PanePosition.Within);

                Assert.Same(right, pane.Parent);
                Assert.Equal(DockStyle.Right, box.Parent.Parent.Dock);
            }
        }

        [Fact]
        public void ManagerInitializedInTheDesignerLaysOutItsPanes()
        {
            using (var form = new Form { Size = new Size(600, 400) })
            using (UltraDockManager manager = NewManager())
            {
                manager.Site = new DesignerSite(manager);
                ((ISupportInitialize)manager).BeginInit();
                manager.HostControl = form;
                var box = new TextBox();
                manager.DockAreas.Add(DockedLocation.DockedLeft).Panes.Add(new DockableControlPane("log", "Log", box));
                ((ISupportInitialize)manager).EndInit();
                form.Show();

                Assert.IsType<DockableWindow>(box.Parent);
            }
        }

        [Fact]
        public void ManagerDisabledBeforeItHasAHostShowsDisabledTabAreas()
        {
            using (var form = new Form { Size = new Size(600, 400) })
            using (UltraDockManager manager = NewManager())
            {
                manager.Enabled = false;
                manager.HostControl = form;
                form.Show();

                var tabAreas = form.Controls.OfType<UnpinnedTabArea>().ToList();
                Assert.Equal(4, tabAreas.Count);
                Assert.All(tabAreas, tabArea => Assert.False(tabArea.Enabled));
            }
        }

        private static UltraDockManager NewManager()
        {
            UltraLicenseProvider.GrantedForTests = true;
            try
            {
                return new UltraDockManager();
            }
            finally
            {
                UltraLicenseProvider.GrantedForTests = false;
            }
        }

        private sealed class DesignerSite : ISite
        {
            public DesignerSite(IComponent component) { Component = component; }
            public IComponent Component { get; }
            public IContainer Container => null;
            public bool DesignMode => true;
            public string Name { get; set; }
            public object GetService(Type serviceType) => null;
        }
    }
}
