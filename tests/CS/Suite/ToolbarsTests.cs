using System.Linq;
using System.Windows.Forms;
using Infragistics.Win.UltraWinToolbars;
using Xunit;

namespace SR5500.Tests.CS.Suite
{
    public class ToolbarsTests
    {
        // A form with a menu bar (File > Open) and a toolbar (Open, Unit 1), built as the designer builds it.
        private static UltraToolbarsManager CreateManager(Form form)
        {
            var manager = new UltraToolbarsManager();
            ((System.ComponentModel.ISupportInitialize)manager).BeginInit();
            var dockArea = new UltraToolbarsDockArea { DockedPosition = DockedPosition.Top, ToolbarsManager = manager };
            form.Controls.Add(dockArea);
            manager.DockWithinContainer = form;

            var menuFile = new PopupMenuTool("MenuFile");
            menuFile.SharedProps.Caption = "&File";
            var open = new ButtonTool("Open");
            open.SharedProps.Caption = "Open";
            var unit1 = new StateButtonTool("sbtnUnit1", "");
            unit1.SharedProps.Caption = "Unit 1";
            menuFile.Tools.AddRange(new ToolBase[] { new ButtonTool("Open") });
            manager.Tools.AddRange(new ToolBase[] { menuFile, open, unit1 });

            var mainMenu = new UltraToolbar("MainMenu") { IsMainMenuBar = true, DockedRow = 0 };
            mainMenu.Tools.AddRange(new ToolBase[] { new PopupMenuTool("MenuFile") });
            var toolBar = new UltraToolbar("ToolBar") { DockedRow = 1 };
            toolBar.Tools.AddRange(new ToolBase[] { new ButtonTool("Open"), new StateButtonTool("sbtnUnit1", "") });
            manager.Toolbars.AddRange(new[] { mainMenu, toolBar });
            ((System.ComponentModel.ISupportInitialize)manager).EndInit();
            return manager;
        }

        private static ToolStrip Strip(Form form, string name)
        {
            return form.Controls.OfType<UltraToolbarsDockArea>().Single().Controls.OfType<ToolStrip>().Single(s => s.Name == name);
        }

        [Fact]
        public void ClickingAToolRaisesToolClickWithItsKey()
        {
            using (var form = new Form())
            using (UltraToolbarsManager manager = CreateManager(form))
            {
                string clicked = null;
                manager.ToolClick += (s, e) => clicked = e.Tool.Key;

                var menuOpen = (ToolStripMenuItem)((ToolStripMenuItem)Strip(form, "MainMenu").Items[0]).DropDownItems[0];
                Assert.Equal("Open", menuOpen.Text);
                menuOpen.PerformClick();
                Assert.Equal("Open", clicked);

                clicked = null;
                Strip(form, "ToolBar").Items[0].PerformClick();
                Assert.Equal("Open", clicked);
            }
        }

        [Fact]
        public void SharedPropsOfTheRootToolReachEveryPlacedInstance()
        {
            using (var form = new Form())
            using (UltraToolbarsManager manager = CreateManager(form))
            {
                manager.Tools["Open"].SharedProps.Enabled = false;
                manager.Tools["Open"].SharedProps.Caption = "Load";

                ToolStripItem onToolbar = Strip(form, "ToolBar").Items[0];
                Assert.False(onToolbar.Enabled);
                Assert.Equal("Load", ((ToolStripMenuItem)Strip(form, "MainMenu").Items[0]).DropDownItems[0].Text);
            }
        }

        [Fact]
        public void CheckingAStateButtonRaisesToolClickUnlessStateChangedIsDisabled()
        {
            using (var form = new Form())
            using (UltraToolbarsManager manager = CreateManager(form))
            {
                int clicks = 0;
                manager.ToolClick += (s, e) => clicks++;
                var unit1 = (StateButtonTool)manager.Tools["sbtnUnit1"];
                var button = (ToolStripButton)Strip(form, "ToolBar").Items[1];

                unit1.Checked = true;
                Assert.Equal(1, clicks);
                Assert.True(button.Checked);

                manager.EventManager.SetEnabled(ToolbarEventIds.StateChanged, false);
                unit1.Checked = false;
                Assert.Equal(1, clicks);
                Assert.False(button.Checked);

                button.PerformClick();
                Assert.True(unit1.Checked);
                Assert.Equal(2, clicks);
            }
        }
    }
}
