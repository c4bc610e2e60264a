// Stand-in for the control suite's toolbars manager (namespace Infragistics.Win.UltraWinToolbars):
// shows its toolbars on the form as a WinForms MenuStrip (the main menu bar) and ToolStrips, and
// raises ToolClick / ToolDoubleClick with the tool the user clicked.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinToolbars
{
	public enum ToolbarStyle { Default = 0, Office2000 = 1, OfficeXP = 2, Office2003 = 3, VisualStudio2005 = 4 }

	public enum PopupStyle { Menu = 0, Toolbar = 1 }

	public enum DockedPosition { Top = 0, Bottom = 1, Left = 2, Right = 3, Floating = 4 }

	public enum ToolbarEventIds { ToolClick = 0, ToolDoubleClick = 1, StateChanged = 2 }

	public class ToolEventArgs : EventArgs
	{
		public ToolEventArgs(ToolBase tool) { this.Tool = tool; }

		public ToolBase Tool { get; private set; }
	}

	public class ToolClickEventArgs : ToolEventArgs
	{
		public ToolClickEventArgs(ToolBase tool) : base(tool) { }
	}

	public delegate void ToolEventHandler(object sender, ToolEventArgs e);

	public delegate void ToolClickEventHandler(object sender, ToolClickEventArgs e);

	/// <summary>Which of the manager's events are raised.</summary>
	public class ToolbarsEventManager
	{
		private readonly Dictionary<ToolbarEventIds, bool> disabled = new Dictionary<ToolbarEventIds, bool>();

		public bool IsEnabled(ToolbarEventIds eventId)
		{
			bool off;
			return !this.disabled.TryGetValue(eventId, out off) || !off;
		}

		public void SetEnabled(ToolbarEventIds eventId, bool enabled) { this.disabled[eventId] = !enabled; }
	}

	public class ToolbarSettings
	{
		internal ToolbarSettings(UltraToolbarsManager manager) { this.ToolbarsManager = manager; }

		/// <summary>The manager (the toolbars' one, for a toolbar's settings once it is added).</summary>
		public UltraToolbarsManager ToolbarsManager { get; internal set; }

		public DefaultableBoolean AllowCustomize { get; set; }

		public DefaultableBoolean AllowHiding { get; set; }

		public AppearanceBase DockedAppearance { get; set; }
	}

	public class MenuSettings
	{
		public PopupStyle PopupStyle { get; set; }
	}

	public class UltraToolbar
	{
		private bool isMainMenuBar;
		private bool visible = true;

		public UltraToolbar(string key)
		{
			this.Key = key ?? string.Empty;
			this.Text = this.Key;
			this.Tools = new ToolsCollection(this);
			this.Settings = new ToolbarSettings(null);
		}

		public string Key { get; private set; }

		public string Text { get; set; }

		public int DockedColumn { get; set; }

		public int DockedRow { get; set; }

		public ToolsCollection Tools { get; private set; }

		public ToolbarSettings Settings { get; private set; }

		public UltraToolbarsManager ToolbarsManager { get; internal set; }

		public bool IsMainMenuBar
		{
			get { return this.isMainMenuBar; }
			set
			{
				this.isMainMenuBar = value;
				if (this.ToolbarsManager != null)
					this.ToolbarsManager.OnStructureChanged();
			}
		}

		/// <summary>Whether the toolbar is shown.</summary>
		public bool Visible
		{
			get { return this.visible; }
			set
			{
				this.visible = value;
				if (this.ToolbarsManager != null)
					this.ToolbarsManager.OnStructureChanged();
			}
		}
	}

	public class UltraToolbarsCollection : IEnumerable
	{
		private readonly List<UltraToolbar> list = new List<UltraToolbar>();
		private readonly UltraToolbarsManager manager;

		internal UltraToolbarsCollection(UltraToolbarsManager manager) { this.manager = manager; }

		public int Count { get { return this.list.Count; } }

		public UltraToolbar this[int index] { get { return this.list[index]; } }

		public UltraToolbar this[string key] { get { return this.list.Find(t => string.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase)); } }

		public void AddRange(UltraToolbar[] toolbars)
		{
			foreach (UltraToolbar toolbar in toolbars)
			{
				toolbar.ToolbarsManager = this.manager;
				toolbar.Settings.ToolbarsManager = this.manager;
				this.list.Add(toolbar);
			}
			this.manager.OnStructureChanged();
		}

		public IEnumerator GetEnumerator() { return this.list.GetEnumerator(); }
	}

	/// <summary>The area along an edge of the form where the manager's toolbars are docked.</summary>
	public class UltraToolbarsDockArea : Control
	{
		private UltraToolbarsManager manager;
		private DockedPosition dockedPosition;

		public UltraToolbarsDockArea()
		{
			this.Dock = DockStyle.Top;
		}

		public AlphaBlendMode AlphaBlendMode { get; set; }

		public DockedPosition DockedPosition
		{
			get { return this.dockedPosition; }
			set
			{
				this.dockedPosition = value;
				this.Dock = value == DockedPosition.Bottom ? DockStyle.Bottom
					: value == DockedPosition.Left ? DockStyle.Left
					: value == DockedPosition.Right ? DockStyle.Right
					: value == DockedPosition.Top ? DockStyle.Top : DockStyle.None;
			}
		}

		public UltraToolbarsManager ToolbarsManager
		{
			get { return this.manager; }
			set
			{
				this.manager = value;
				if (value != null)
					value.OnStructureChanged();
			}
		}
	}

	[DefaultEvent("ToolClick")]
	public class UltraToolbarsManager : Component, ISupportInitialize
	{
		private readonly ToolsCollection tools;
		private readonly UltraToolbarsCollection toolbars;
		private readonly ToolbarsEventManager eventManager = new ToolbarsEventManager();
		private readonly List<ToolStrip> strips = new List<ToolStrip>();
		private readonly List<KeyValuePair<ToolBase, ToolStripItem>> items = new List<KeyValuePair<ToolBase, ToolStripItem>>();
		private int initializing;
		private bool enabled = true;
		private Control dockWithinContainer;

		public UltraToolbarsManager()
		{
			this.tools = new ToolsCollection(this);
			this.toolbars = new UltraToolbarsCollection(this);
			this.ToolbarSettings = new ToolbarSettings(this);
			this.MenuSettings = new MenuSettings();
		}

		public UltraToolbarsManager(IContainer container) : this()
		{
			if (container != null)
				container.Add(this);
		}

		public ToolsCollection Tools { get { return this.tools; } }

		public UltraToolbarsCollection Toolbars { get { return this.toolbars; } }

		public ToolbarsEventManager EventManager { get { return this.eventManager; } }

		public ToolbarSettings ToolbarSettings { get; private set; }

		public MenuSettings MenuSettings { get; private set; }

		public ToolbarStyle Style { get; set; }

		public bool ShowQuickCustomizeButton { get; set; }

		public int ShowFullMenusDelay { get; set; }

		public DefaultableBoolean ShowMenuShadows { get; set; }

		public bool LockToolbars { get; set; }

		public bool MdiMergeable { get; set; }

		public bool AlwaysShowFullMenus { get; set; }

		public AlphaBlendMode AlphaBlendMode { get; set; }

		public ImageList ImageListSmall { get; set; }

		public Color ImageTransparentColor { get; set; }

		/// <summary>The container (form) whose edges the toolbars dock to.</summary>
		public Control DockWithinContainer
		{
			get { return this.dockWithinContainer; }
			set
			{
				if (value == this.dockWithinContainer)
					return;
				this.RemoveStrips();
				this.dockWithinContainer = value;
				this.OnStructureChanged();
			}
		}

		/// <summary>Whether the toolbars and menus take input.</summary>
		public bool Enabled
		{
			get { return this.enabled; }
			set
			{
				this.enabled = value;
				foreach (ToolStrip strip in this.strips)
					strip.Enabled = value;
			}
		}

		public event ToolClickEventHandler ToolClick;

		public event ToolEventHandler ToolDoubleClick;

		protected virtual void OnToolClick(ToolClickEventArgs e)
		{
			if (this.ToolClick != null && this.eventManager.IsEnabled(ToolbarEventIds.ToolClick))
				this.ToolClick(this, e);
		}

		protected virtual void OnToolDoubleClick(ToolEventArgs e)
		{
			if (this.ToolDoubleClick != null && this.eventManager.IsEnabled(ToolbarEventIds.ToolDoubleClick))
				this.ToolDoubleClick(this, e);
		}

		/// <summary>A state button's Checked changed in code: reported as a click, unless StateChanged is off.</summary>
		internal void OnToolStateChanged(StateButtonTool tool)
		{
			if (this.initializing == 0 && this.eventManager.IsEnabled(ToolbarEventIds.StateChanged))
				this.OnToolClick(new ToolClickEventArgs(tool));
		}

		/// <summary>Shows the toolbars and tools again as they are now set.</summary>
		public void ResetToolbarsAndTools()
		{
			this.Build();
		}

		void ISupportInitialize.BeginInit() { this.initializing++; }

		void ISupportInitialize.EndInit()
		{
			if (this.initializing > 0)
				this.initializing--;
			this.OnStructureChanged();
		}

		internal void OnStructureChanged()
		{
			if (this.initializing == 0)
				this.Build();
		}

		#region Showing the toolbars

		private Control HostFor(DockedPosition position)
		{
			Control container = this.dockWithinContainer;
			if (container != null)
				foreach (Control control in container.Controls)
				{
					UltraToolbarsDockArea area = control as UltraToolbarsDockArea;
					if (area != null && area.ToolbarsManager == this && area.DockedPosition == position)
						return area;
				}
			return container;
		}

		private void RemoveStrips()
		{
			foreach (ToolStrip strip in this.strips)
			{
				if (strip.Parent != null)
					strip.Parent.Controls.Remove(strip);
				strip.Dispose();
			}
			this.strips.Clear();
			this.items.Clear();
		}

		private void Build()
		{
			Control host = this.HostFor(DockedPosition.Top);
			if (host == null)
				return;
			this.RemoveStrips();
			List<UltraToolbar> ordered = new List<UltraToolbar>();
			foreach (UltraToolbar toolbar in this.toolbars)
				ordered.Add(toolbar);
			ordered.Sort((a, b) => a.DockedRow != b.DockedRow ? a.DockedRow.CompareTo(b.DockedRow) : a.DockedColumn.CompareTo(b.DockedColumn));

			host.SuspendLayout();
			int height = 0;
			// Docked controls added later stand above earlier ones, so add the bottom row first.
			for (int i = ordered.Count - 1; i >= 0; i--)
			{
				UltraToolbar toolbar = ordered[i];
				if (!toolbar.Visible)
					continue;
				ToolStrip strip = toolbar.IsMainMenuBar ? new MenuStrip() : new ToolStrip();
				strip.Name = toolbar.Key;
				strip.Text = toolbar.Text;
				strip.GripStyle = ToolStripGripStyle.Hidden;
				strip.ImageList = this.ImageListSmall;
				strip.Enabled = this.enabled;
				strip.Dock = DockStyle.Top;
				this.AddItems(strip.Items, toolbar.Tools, !toolbar.IsMainMenuBar);
				host.Controls.Add(strip);
				this.strips.Add(strip);
				height += strip.PreferredSize.Height;
				Form form = host.FindForm();
				if (toolbar.IsMainMenuBar && form != null)
					form.MainMenuStrip = (MenuStrip)strip;
			}
			if (host is UltraToolbarsDockArea)
				host.Height = height;
			host.ResumeLayout(true);
		}

		private void AddItems(ToolStripItemCollection target, ToolsCollection source, bool onToolbar)
		{
			foreach (ToolBase tool in source)
			{
				if (tool.IsFirstInGroup && target.Count > 0)
					target.Add(new ToolStripSeparator());
				ToolStripItem item = this.CreateItem(tool, onToolbar);
				target.Add(item);
				this.items.Add(new KeyValuePair<ToolBase, ToolStripItem>(tool, item));
				this.UpdateItem(tool, item);
			}
		}

		private ToolStripItem CreateItem(ToolBase tool, bool onToolbar)
		{
			PopupMenuTool popup = tool as PopupMenuTool;
			if (popup != null)
			{
				ToolStripDropDownItem dropDown;
				if (!onToolbar)
					dropDown = new ToolStripMenuItem();
				else if (popup.DropDownArrowStyle == DropDownArrowStyle.Segmented)
				{
					ToolStripSplitButton split = new ToolStripSplitButton();
					split.ButtonClick += delegate { this.OnToolClick(new ToolClickEventArgs(tool)); };
					dropDown = split;
				}
				else
					dropDown = new ToolStripDropDownButton();
				this.AddItems(dropDown.DropDownItems, popup.Tools, false);
				return dropDown;
			}
			if (tool is LabelTool)
				return onToolbar ? (ToolStripItem)new ToolStripLabel() : new ToolStripMenuItem();
			ToolStripItem item = onToolbar ? (ToolStripItem)new ToolStripButton() : new ToolStripMenuItem();
			item.Click += delegate
			{
				StateButtonTool stateButton = tool as StateButtonTool;
				if (stateButton != null)
					stateButton.Toggle();
				this.OnToolClick(new ToolClickEventArgs(tool));
			};
			item.DoubleClickEnabled = onToolbar;
			item.DoubleClick += delegate { this.OnToolDoubleClick(new ToolEventArgs(tool)); };
			return item;
		}

		internal void UpdateToolItems(string key)
		{
			foreach (KeyValuePair<ToolBase, ToolStripItem> pair in this.items)
				if (string.Equals(pair.Key.Key, key, StringComparison.OrdinalIgnoreCase))
					this.UpdateItem(pair.Key, pair.Value);
		}

		private void UpdateItem(ToolBase tool, ToolStripItem item)
		{
			SharedProps props = tool.SharedProps;
			item.Text = props.Caption;
			item.Visible = props.Visible;
			item.Enabled = props.Enabled;
			AppearanceBase appearance = props.AppearanceOrNull;
			Image image = appearance == null ? null : appearance.GetImage(this.ImageListSmall);
			item.Image = image;
			item.ImageTransparentColor = this.ImageTransparentColor;
			bool onToolbar = !(item is ToolStripMenuItem);
			item.DisplayStyle = props.DisplayStyle == ToolDisplayStyle.TextOnlyAlways || image == null ? ToolStripItemDisplayStyle.Text
				: onToolbar && props.DisplayStyle != ToolDisplayStyle.ImageAndText ? ToolStripItemDisplayStyle.Image
				: ToolStripItemDisplayStyle.ImageAndText;
			if (onToolbar)
				item.ToolTipText = props.Caption.Replace("&", string.Empty);
			StateButtonTool stateButton = tool as StateButtonTool;
			if (stateButton != null)
			{
				if (item is ToolStripMenuItem)
					((ToolStripMenuItem)item).Checked = stateButton.Checked;
				else if (item is ToolStripButton)
					((ToolStripButton)item).Checked = stateButton.Checked;
			}
		}

		#endregion

		protected override void Dispose(bool disposing)
		{
			if (disposing)
				this.RemoveStrips();
			base.Dispose(disposing);
		}
	}
}
