// Stand-in for the control suite's toolbar tools (namespace Infragistics.Win.UltraWinToolbars):
// tools with shared and per-instance properties, and the collections that hold them. A tool placed
// on a toolbar or menu is an instance of the manager's root tool with the same key and shares its
// SharedProps (and, for state buttons, its Checked state).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;

namespace Infragistics.Win.UltraWinToolbars
{
	public enum ToolDisplayStyle { Default = 0, DefaultForToolType = 1, ImageOnlyOnToolbars = 2, TextOnlyAlways = 3, TextOnlyInMenus = 4, ImageAndText = 5 }

	public enum DropDownArrowStyle { Default = 0, None = 1, Standard = 2, Segmented = 3 }

	public enum StateButtonMenuDisplayStyle { DisplayCheckmark = 0, DisplayToolImage = 1 }

	/// <summary>The small appearance of a tool.</summary>
	public class ToolAppearances
	{
		private readonly ToolPropsBase owner;
		private AppearanceBase appearance;

		internal ToolAppearances(ToolPropsBase owner) { this.owner = owner; }

		public AppearanceBase Appearance
		{
			get
			{
				if (this.appearance == null)
					this.Appearance = new Appearance();
				return this.appearance;
			}
			set
			{
				if (this.appearance != null)
					this.appearance.SubObjectPropChanged -= this.OnAppearanceChanged;
				this.appearance = value;
				if (this.appearance != null)
					this.appearance.SubObjectPropChanged += this.OnAppearanceChanged;
				this.owner.Changed();
			}
		}

		internal bool HasAppearance { get { return this.appearance != null; } }

		private void OnAppearanceChanged(Infragistics.Shared.PropChangeInfo propChange) { this.owner.Changed(); }
	}

	/// <summary>Properties of a tool that all its instances show.</summary>
	public class ToolPropsBase
	{
		private readonly ToolBase tool;
		private string caption = string.Empty;
		private bool visible = true, enabled = true;
		private ToolDisplayStyle displayStyle = ToolDisplayStyle.Default;
		private ToolAppearances appearancesSmall;

		internal ToolPropsBase(ToolBase tool) { this.tool = tool; }

		internal void Changed() { this.tool.OnSharedPropsChanged(); }

		public string Caption { get { return this.caption; } set { this.caption = value ?? string.Empty; this.Changed(); } }

		public string Category { get; set; }

		public string CustomizerCaption { get; set; }

		public bool Visible { get { return this.visible; } set { this.visible = value; this.Changed(); } }

		public bool Enabled { get { return this.enabled; } set { this.enabled = value; this.Changed(); } }

		public ToolDisplayStyle DisplayStyle { get { return this.displayStyle; } set { this.displayStyle = value; this.Changed(); } }

		public ToolAppearances AppearancesSmall
		{
			get
			{
				if (this.appearancesSmall == null)
					this.appearancesSmall = new ToolAppearances(this);
				return this.appearancesSmall;
			}
		}

		internal AppearanceBase AppearanceOrNull
		{
			get { return this.appearancesSmall != null && this.appearancesSmall.HasAppearance ? this.appearancesSmall.Appearance : null; }
		}
	}

	public class SharedProps : ToolPropsBase
	{
		internal SharedProps(ToolBase tool) : base(tool) { }
	}

	/// <summary>Properties of one placement of a tool.</summary>
	public class InstanceProps
	{
		private readonly ToolBase tool;
		private bool isFirstInGroup;

		internal InstanceProps(ToolBase tool) { this.tool = tool; }

		public bool IsFirstInGroup { get { return this.isFirstInGroup; } set { this.isFirstInGroup = value; this.tool.OnStructureChanged(); } }
	}

	public abstract class ToolBase
	{
		private readonly string key;
		private readonly SharedProps sharedProps;
		private InstanceProps instanceProps;

		protected ToolBase(string key)
		{
			this.key = key ?? string.Empty;
			this.sharedProps = new SharedProps(this);
		}

		public string Key { get { return this.key; } }

		internal ToolsCollection ParentCollection { get; set; }

		/// <summary>The toolbars manager the tool belongs to, through the collections that hold it.</summary>
		public UltraToolbarsManager ToolbarsManager
		{
			get { return this.ParentCollection == null ? null : this.ParentCollection.ToolbarsManager; }
		}

		/// <summary>The manager's tool with this key (the tool itself when it has none).</summary>
		internal ToolBase RootTool
		{
			get
			{
				UltraToolbarsManager manager = this.ToolbarsManager;
				ToolBase root = manager == null ? null : manager.Tools.Find(this.key);
				return root ?? this;
			}
		}

		public SharedProps SharedProps
		{
			get
			{
				ToolBase root = this.RootTool;
				return root == this ? this.sharedProps : root.SharedProps;
			}
		}

		public InstanceProps InstanceProps
		{
			get
			{
				if (this.instanceProps == null)
					this.instanceProps = new InstanceProps(this);
				return this.instanceProps;
			}
		}

		internal bool IsFirstInGroup { get { return this.instanceProps != null && this.instanceProps.IsFirstInGroup; } }

		internal void OnSharedPropsChanged()
		{
			UltraToolbarsManager manager = this.ToolbarsManager;
			if (manager != null)
				manager.UpdateToolItems(this.key);
		}

		internal void OnStructureChanged()
		{
			UltraToolbarsManager manager = this.ToolbarsManager;
			if (manager != null)
				manager.OnStructureChanged();
		}

		public override string ToString() { return this.key; }
	}

	public class ButtonTool : ToolBase
	{
		public ButtonTool(string key) : base(key) { }
	}

	public class LabelTool : ToolBase
	{
		public LabelTool(string key) : base(key) { }
	}

	/// <summary>A button that stays down while checked; changing Checked raises the manager's ToolClick.</summary>
	public class StateButtonTool : ToolBase
	{
		private bool isChecked;

		public StateButtonTool(string key) : base(key) { }

		public StateButtonTool(string key, string optionSetKey) : base(key)
		{
			this.OptionSetKey = optionSetKey;
		}

		public string OptionSetKey { get; private set; }

		public StateButtonMenuDisplayStyle MenuDisplayStyle { get; set; }

		public bool Checked
		{
			get
			{
				StateButtonTool root = this.RootTool as StateButtonTool;
				return root == null || root == this ? this.isChecked : root.Checked;
			}
			set
			{
				StateButtonTool root = this.RootTool as StateButtonTool;
				if (root != null && root != this)
				{
					root.Checked = value;
					return;
				}
				if (value == this.isChecked)
					return;
				this.isChecked = value;
				this.OnSharedPropsChanged();
				UltraToolbarsManager manager = this.ToolbarsManager;
				if (manager != null)
					manager.OnToolStateChanged(this);
			}
		}

		internal void Toggle()
		{
			this.SetCheckedQuietly(!this.Checked);
		}

		private void SetCheckedQuietly(bool value)
		{
			StateButtonTool root = this.RootTool as StateButtonTool;
			if (root != null && root != this)
			{
				root.SetCheckedQuietly(value);
				return;
			}
			this.isChecked = value;
			this.OnSharedPropsChanged();
		}
	}

	public class PopupMenuTool : ToolBase
	{
		private readonly ToolsCollection tools;

		public PopupMenuTool(string key) : base(key)
		{
			this.tools = new ToolsCollection(this);
		}

		/// <summary>The menu's tools (for a placed instance, those of the manager's tool with the same key).</summary>
		public ToolsCollection Tools
		{
			get
			{
				PopupMenuTool root = this.RootTool as PopupMenuTool;
				return root == null || root == this ? this.tools : root.Tools;
			}
		}

		public DropDownArrowStyle DropDownArrowStyle { get; set; }
	}

	public class ToolEnumerator : IEnumerator
	{
		private readonly ToolBase[] tools;
		private int position = -1;

		internal ToolEnumerator(ToolBase[] tools) { this.tools = tools; }

		public ToolBase Current { get { return this.tools[this.position]; } }

		object IEnumerator.Current { get { return this.Current; } }

		public bool MoveNext() { return ++this.position < this.tools.Length; }

		public void Reset() { this.position = -1; }
	}

	/// <summary>Tools of a toolbar, a menu or the manager, looked up by index or key.</summary>
	public class ToolsCollection : IEnumerable
	{
		private readonly List<ToolBase> list = new List<ToolBase>();
		private readonly object owner;

		internal ToolsCollection(object owner) { this.owner = owner; }

		internal UltraToolbarsManager ToolbarsManager
		{
			get
			{
				if (this.owner is UltraToolbarsManager)
					return (UltraToolbarsManager)this.owner;
				if (this.owner is UltraToolbar)
					return ((UltraToolbar)this.owner).ToolbarsManager;
				if (this.owner is ToolBase)
					return ((ToolBase)this.owner).ToolbarsManager;
				return null;
			}
		}

		public int Count { get { return this.list.Count; } }

		public ToolBase this[int index] { get { return this.list[index]; } }

		public ToolBase this[string key]
		{
			get
			{
				ToolBase tool = this.Find(key);
				if (tool == null)
					throw new KeyNotFoundException("No tool has the key '" + key + "'.");
				return tool;
			}
		}

		internal ToolBase Find(string key)
		{
			foreach (ToolBase tool in this.list)
				if (string.Equals(tool.Key, key, StringComparison.OrdinalIgnoreCase))
					return tool;
			return null;
		}

		public bool Exists(string key) { return this.Find(key) != null; }

		public void AddRange(ToolBase[] tools)
		{
			foreach (ToolBase tool in tools)
			{
				tool.ParentCollection = this;
				this.list.Add(tool);
			}
			UltraToolbarsManager manager = this.ToolbarsManager;
			if (manager != null)
				manager.OnStructureChanged();
		}

		public ToolEnumerator GetEnumerator() { return new ToolEnumerator(this.list.ToArray()); }

		IEnumerator IEnumerable.GetEnumerator() { return this.GetEnumerator(); }
	}
}
