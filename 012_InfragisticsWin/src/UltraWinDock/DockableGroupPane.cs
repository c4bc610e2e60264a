using System;
using System.ComponentModel;
using System.Drawing;
using Infragistics.Shared;
using Infragistics.Shared.Serialization;
using Infragistics.Win.UltraWinTabs;
using Infragistics.Win;
using System.Windows.Forms;
using System.Runtime.Serialization;

namespace Infragistics.Win.UltraWinDock
{
	/// <summary>
	/// A DockablePaneBase derived container used for grouping child panes.
	/// </summary>
	[Serializable]
	public partial class DockableGroupPane : DockablePaneBase, ISerializable
	{
		internal const ChildPaneStyle DefaultChildPaneStyle = ChildPaneStyle.HorizontalSplit;
		private const int DEFAULT_SELECTED_TAB_INDEX = 0;

		private DockablePanesCollection panes = null;
		private PaneSettings defaultPaneSettings = null;
		private GroupSettings groupSettings = null;
		private GroupSettingsResolved groupSettingsResolved = null;
		private ChildPaneStyle childPaneStyle = DefaultChildPaneStyle;
		private int selectedTabIndex = DEFAULT_SELECTED_TAB_INDEX;
		private DockTabInfo tabInfo = null;
		private PaneComparer tabItemComparer = null;
        
		/// <summary>
		/// Initializes a new instance of the DockablePaneGroup class.
		/// </summary>
		public DockableGroupPane( Guid internalId
			, Guid floatingParentId
			, int floatingIndex
			, Guid dockedParentId
			, int dockedIndex ) : base( internalId
			, floatingParentId
			, floatingIndex
			, dockedParentId
			, dockedIndex )
		{
		}
        
		/// <summary>
		/// Initializes a new instance of the DockablePaneGroup class.
		/// </summary>
		public DockableGroupPane()
		{
		}
        
		/// <summary>
		/// Initializes a new instance of the DockablePaneGroup class.
		/// </summary>
		/// <param name="key">Unique key assigned to the pane.</param>
		public DockableGroupPane( string key ) : base(key)
		{
		}
        
		/// <summary>
		/// Initializes a new instance of the DockablePaneGroup class.
		/// </summary>
		/// <param name="key">Unique key assigned to the pane.</param>
		/// <param name="text">Text associated with the pane.</param>
		public DockableGroupPane( string key, string text ) : base(key, text)
		{
		}

		#region Deserialization Constructor

#pragma warning disable 1591
		protected DockableGroupPane(SerializationInfo info, StreamingContext context) : base(info, context)
		{
			SerializationInfoEnumerator en = info.GetEnumerator();
			SerializationEntry entry;

			while (en.MoveNext())
			{
				entry = en.Current;

				// Entry names are matched by value, so any name without a case, including one this
				// type never writes, is skipped and its field keeps the value set by its
				// initializer.
				switch ( string.IsInterned( entry.Name ) )
				{
					case "Panes":
						// The field is assigned straight from the stream without attaching a
						// manager or change handler; InitControl does that wiring later, once a
						// manager is known.
						this.panes = (DockablePanesCollection)Utils.DeserializeProperty( entry, typeof( DockablePanesCollection ), this.panes );
						break;
					case "DefaultPaneSettings":
						this.defaultPaneSettings = (PaneSettings)Utils.DeserializeProperty( entry, typeof( PaneSettings ), this.defaultPaneSettings );
						break;
					case "GroupSettings":
						this.groupSettings = (GroupSettings)Utils.DeserializeProperty( entry, typeof( GroupSettings ), this.groupSettings );
						break;
					case "ChildPaneStyle":
						this.childPaneStyle = (ChildPaneStyle)Utils.DeserializeProperty( entry, typeof( ChildPaneStyle ), this.childPaneStyle );
						break;
					case "SelectedTabIndex":
						this.selectedTabIndex = (int)Utils.DeserializeProperty( entry, typeof( int ), this.selectedTabIndex );
						break;
				}
			}
		}
#pragma warning restore 1591

		#endregion //Deserialization Constructor
        
		#region Properties

		#region Browsable

		/// <summary>
		/// The first visible pane in the Panes collection.
		/// </summary>
		[Browsable(false)]
		public DockablePaneBase FirstVisiblePane
		{
			get
			{
				// Returns null when there are no panes or none is visible.
				foreach (DockablePaneBase pane in this.Panes)
				{
					if (pane.IsVisible)
						return pane;
				}

				return null;
			}
		}

		/// <summary>
		/// The last visible pane in the Panes collection.
		/// </summary>
		[Browsable(false)]
		public DockablePaneBase LastVisiblePane
		{
			get
			{
				for (int i = this.Panes.Count - 1; i >= 0; i--)
				{
					DockablePaneBase pane = this.Panes[i];

					if (pane.IsVisible)
						return pane;
				}

				return null;
			}
		}

		#endregion //Browsable

		#region Panes
		/// <summary>
		/// Returns the collection of child panes.
		/// </summary>
		[CategoryLocalized("LC_Collection")]
		[DescriptionLocalized("LD_DockableGroupPane_P_Panes")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public DockablePanesCollection Panes
		{
			// Creating the collection also subscribes its change handler, but only if a manager
			// already exists.
			get
			{
				if (this.panes == null)
				{
					this.panes = new DockablePanesCollection( this );

					if ( this.Manager != null )
					{
						this.panes.AttachToManager( this.Manager, this );
						this.panes.SubObjectPropChanged += this.SubObjectPropChangeHandler;
					}
				}

				return this.panes;
			}
		}

		/// <summary>
		/// Returns true if one or more child panes are currently defined.
		/// </summary>
		public bool HasChildPanes()
		{
			return ( this.panes != null && this.panes.Count > 0 );
		}

		/// <summary>
		/// Returns True when <see cref="Panes"/> should be serialized.
		/// </summary>
		protected bool ShouldSerializePanes()
		{
			// An empty collection is not serialized, so it cannot be told apart from one that was
			// never created.
			return ( this.panes != null && this.panes.Count > 0 );
		}

		/// <summary>
		/// Resets <see cref="Panes"/> to an empty collection.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetPanes()
		{
			if ( this.panes != null )
				this.panes.Clear();
		}

		#endregion //Panes

		#region DefaultPaneSettings

		/// <summary>
		/// Returns the default values assigned to child panes.
		/// </summary>
		/// <remarks>
		/// <para class="body">The default pane settings can be used to define a set of default values for all panes that are assigned to this pane's <see cref="Panes"/> collection.</para>
		/// <para class="body">If a particular child pane has be defined using pane-specific <see cref="PaneSettings"/> options (e.g. by setting the <see cref="DockablePaneBase.Settings"/> property) then the pane-specific values will take precedence over the values defined for the <b>DefaultPaneSettings</b>.</para>
		/// <para class="body">Property values that are not defined using either the pane-specific <see cref="PaneSettings"/> or this pane's <b>DefaultPaneSettings</b> options will inherit their values from the <see cref="UltraDockManager.DefaultPaneSettings"/> obect.</para>
		/// </remarks>
		/// <seealso cref="PaneSettings"/>
		/// <seealso cref="HasDefaultPaneSettings"/>
		/// <seealso cref="DockableGroupPane.ShouldSerializeDefaultPaneSettings"/>
		/// <seealso cref="DockableGroupPane.ResetDefaultPaneSettings"/>
		[CategoryLocalized("LC_Appearance")]
		[DescriptionLocalized("LD_DockableGroupPane_P_DefaultPaneSettings")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public PaneSettings DefaultPaneSettings
		{
			get
			{
				if (this.defaultPaneSettings == null)
				{
					this.defaultPaneSettings = new PaneSettings();

					if ( this.Manager != null )
					{
						this.defaultPaneSettings.SetDockManager( this.Manager );
						this.defaultPaneSettings.SubObjectPropChanged += this.SubObjectPropChangeHandler;
					}
				}

				return this.defaultPaneSettings;
			}
		}

		/// <summary>
		/// Returns true if <see cref="DockableGroupPane.DefaultPaneSettings"/> has been allocated.
		/// </summary>
		/// <seealso cref="DefaultPaneSettings"/>
		/// <seealso cref="DockableGroupPane.ShouldSerializeDefaultPaneSettings"/>
		/// <seealso cref="DockableGroupPane.ResetDefaultPaneSettings"/>
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasDefaultPaneSettings
		{
			get
			{
				return (this.defaultPaneSettings != null);
			}
		}

		/// <summary>
		/// Returns True when <see cref="DockableGroupPane.DefaultPaneSettings"/> should be serialized.
		/// </summary>
		/// <seealso cref="DefaultPaneSettings"/>
		/// <seealso cref="DockableGroupPane.ShouldSerializeDefaultPaneSettings"/>
		/// <seealso cref="DockableGroupPane.ResetDefaultPaneSettings"/>
		protected bool ShouldSerializeDefaultPaneSettings()
		{
			return HasDefaultPaneSettings && this.defaultPaneSettings.ShouldSerialize();
		}

		/// <summary>
		/// Resets the <see cref="DockableGroupPane.DefaultPaneSettings"/> to its default state.
		/// </summary>
		/// <seealso cref="DefaultPaneSettings"/>
		/// <seealso cref="DockableGroupPane.ShouldSerializeDefaultPaneSettings"/>
		/// <seealso cref="DockableGroupPane.ResetDefaultPaneSettings"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetDefaultPaneSettings()
		{
			if ( this.HasDefaultPaneSettings )
				this.DefaultPaneSettings.Reset();
		}

		#endregion //DefaultPaneSettings

		#region GroupSettings

		/// <summary>
		/// Returns the settings object used when displaying the grouped panes.
		/// </summary>
		[CategoryLocalized("LC_Appearance")]
		[DescriptionLocalized("LD_DockableGroupPane_P_GroupSettings")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public GroupSettings GroupSettings
		{
			get
			{
				if (this.groupSettings == null)
				{
					this.groupSettings = new GroupSettings();

					if ( this.Manager != null )
					{
						this.groupSettings.SetDockManager( this.Manager );
						this.groupSettings.SubObjectPropChanged += this.SubObjectPropChangeHandler;
					}
				}

				return this.groupSettings;
			}
		}

		/// <summary>
		/// Returns true if <see cref="GroupSettings"/> has been allocated.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		[Browsable(false)]
		public bool HasGroupSettings
		{
			get
			{
				return (this.groupSettings != null);
			}
		}

		/// <summary>
		/// Returns True when <see cref="GroupSettings"/> should be serialized.
		/// </summary>
		protected bool ShouldSerializeGroupSettings()
		{
			return this.HasGroupSettings && this.groupSettings.ShouldSerialize();
		}

		/// <summary>
		/// Resets the <see cref="GroupSettings"/> to its default state.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetGroupSettings()
		{
			if ( this.HasGroupSettings )
				this.GroupSettings.Reset();
		}

		/// <summary>
		/// Returns the resolved <see cref="GroupSettingsResolved"/> object which contains the actual settings applied to the current <i>DockableGroupPane</i>.
		/// </summary>
		/// <remarks>
		/// <p class="body">Each <i>DockableGroupPane</i> contains a <see cref="DockableGroupPane.GroupSettings"/> object which can be used to specify the appearance of that particular pane. The <see cref="GroupSettingsResolved"/> object represents a relative merged view of a pane's GroupSettings and the values inherited from the <see cref="UltraDockManager.GroupSettings"/>.</p>
		/// <p class="body">The <b>GroupSettingsResolved</b> object is read-only and is provided as a convenient means for accessing the current values assigned to the associated pane.</p>
		/// </remarks>
		/// <seealso cref="DockableGroupPane.GroupSettings"/>
		/// <seealso cref="UltraDockManager.GroupSettings"/>
		/// <seealso cref="HasGroupSettings"/>
		/// <seealso cref="GroupSettingsResolved"/>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public GroupSettingsResolved GroupSettingsResolved
		{
			get
			{
				if (this.groupSettingsResolved == null)
				{
					this.groupSettingsResolved = new GroupSettingsResolved(this);
				}

				return this.groupSettingsResolved;
			}
		}

		#endregion //GroupSettings
        
		#region ChildPaneStyle

		/// <summary>
		/// Returns/sets a value that determines how child panes are displayed within the group.
		/// </summary>
		/// <remarks>
		/// <p class="body">The <b>ChildPaneStyle</b> determines how the child panes assigned to this pane's <see cref="DockableGroupPane.Panes"/> collection are displayed.</p>
		/// <p class="note"><b>Note: </b>When <b>ChildPaneStyle</b> is set to any value other than HorisontalSplit or VerticalSplit, then the <see cref="SplitterBar"/> to be displayed between the child panes will not be visible.</p>
		/// </remarks>
		/// <seealso cref="DockableGroupPane.Panes"/>
		[DefaultValue(DockableGroupPane.DefaultChildPaneStyle)]
		[DescriptionLocalized("LD_DockableGroupPane_P_ChildPaneStyle")]
		[CategoryLocalized("LC_Appearance")]
		public ChildPaneStyle ChildPaneStyle
		{
			get
			{
				return this.childPaneStyle;
			}
			set
			{
				if ( this.childPaneStyle == value )
					return;

				// The value is validated only after the equality check, and an undefined value
				// throws before any state changes.
				if (!Enum.IsDefined(typeof(ChildPaneStyle), value))
					throw new System.ComponentModel.InvalidEnumArgumentException("value", (int)value, typeof(ChildPaneStyle));

				this.childPaneStyle = value;
				this.SyncPaneSize();
				this.PropertyChanged( PropertyIds.ChildPaneStyle );
			}
		}

		#endregion //ChildPaneStyle

		#region IsVisible

		/// <summary>
		/// Returns true if the pane is currently visible.
		/// </summary>
		/// <remarks>
		/// <p class="body">The <b>IsVisibible</b> property can be used to determine whether a particular group should be visible. The property will return True when at least one child pane in the timpeline is currently visible. If all child panes in the tree are currently hidden then IsVisibible will return False.</p>
		/// <p class="body">There is also a <see cref="HasVisibleChildControlPane"/> property which should be used when you want to check whether there is at least one <see cref="DockableControlPane"/> in the tree that is currently visible.</p>
		/// </remarks>
		/// <seealso cref="DockableGroupPane.HasVisibleChildControlPane"/>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public override bool IsVisible
		{
			// Being closed, or having no manager, hides the group regardless of its children;
			// otherwise the group is visible if any child is, and an empty group is never visible.
			get
			{
				if ( this.Closed )
					return false;

				if ( this.Manager == null )
					return false;

				foreach ( DockablePaneBase child in this.Panes )
				{
					if ( child.IsVisible == true )
						return true;
				}

				return false;
			}
		}

		#endregion //IsVisible

		/// <summary>
		/// Returns true if the pane or one of its child panes currently has input focus.
		/// </summary>
		[Browsable(false)]
		public override bool IsActive
		{
			// An active unpinned control pane does not count, so a focused flyout leaves the group
			// inactive. The local null check avoids creating an empty collection just to answer.
			get
			{
				DockablePanesCollection panes = this.panes;
				if (panes == null)
					return false;

				foreach (DockablePaneBase pane in this.Panes)
				{
					if (pane.IsActive)
					{
						if (!(pane is DockableControlPane) ||
							((DockableControlPane)pane).Pinned)
							return true;
					}
				}

				return false;
			}
		}

		#region ActualMinimumSize

		/// <summary>
		/// Combines this pane's own minimum with the children's. Split styles add sizes along the
		/// split axis and take the largest across it; tab and sliding groups take the largest in
		/// both directions. For example, with visible children of 100x50 and 80x70, HorizontalSplit
		/// gives 100x120, VerticalSplit gives 180x70, and TabGroup gives 100x70.
		/// </summary>
		internal protected override System.Drawing.Size ActualMinimumSize 
		{ 
			get
			{
				int visibleChildren = this.Panes.GetVisibleCount();

				Size minSize = base.ActualMinimumSize;

				if (visibleChildren == 0)
					return minSize;

				Size paneMinSize = Size.Empty;

				ChildPaneStyle style = this.ChildPaneStyle;

				foreach (DockablePaneBase pane in this.Panes)
				{
					if (pane.IsVisible)
					{
						Size size = pane.ActualMinimumSize;

						// A child with an empty minimum adds no constraint.
						if (!size.IsEmpty)
						{
							switch (style)
							{
								case ChildPaneStyle.HorizontalSplit :
									paneMinSize.Height += size.Height;
									if (paneMinSize.Width < size.Width)
										paneMinSize.Width = size.Width;
									break;
								case ChildPaneStyle.VerticalSplit :
									paneMinSize.Width += size.Width;
									if (paneMinSize.Height < size.Height)
										paneMinSize.Height = size.Height;
									break;								
								case ChildPaneStyle.SlidingGroup :
								case ChildPaneStyle.TabGroup :
									if (paneMinSize.Width < size.Width)
										paneMinSize.Width = size.Width;

									if (paneMinSize.Height < size.Height)
										paneMinSize.Height = size.Height;
									break;
							}
						}
					}
				}

				if (paneMinSize.IsEmpty)
					return minSize;

				// An empty own minimum means it imposes no limit, so the children's result is used
				// as is.
				if (minSize.IsEmpty)
					return paneMinSize;

				if (minSize.Width < paneMinSize.Width)
					minSize.Width = paneMinSize.Width;

				if (minSize.Height < paneMinSize.Height)
					minSize.Height = paneMinSize.Height;

				return minSize;
			}
		}

		#endregion //ActualMinimumSize

		#region ActualMaximumSize

		/// <summary>
		/// A width or height of 0 in a maximum means "no limit" on that side. Split styles add
		/// maximums along the split axis and take the smallest across it.
		/// </summary>
		internal protected override System.Drawing.Size ActualMaximumSize
		{ 
			get
			{
				int visibleChildren = this.Panes.GetVisibleCount();

				Size maxSize = base.ActualMaximumSize;

				if (visibleChildren == 0)
					return maxSize;

				bool heightMakesSense = true;
				bool widthMakesSense = true;

				Size paneMaxSize = Size.Empty;

				ChildPaneStyle style = this.ChildPaneStyle;

				foreach (DockablePaneBase pane in this.Panes)
				{
					if (pane.IsVisible)
					{
						Size size = pane.ActualMaximumSize;

						switch (style)
						{
							case ChildPaneStyle.HorizontalSplit:
							{
								// A single child with no maximum makes the summed axis unbounded,
								// so that axis is dropped for the whole group.
								if ( size.Height == 0 )
								{
									heightMakesSense = false;
									if ( size.IsEmpty )
										break;
								}

								paneMaxSize.Height += size.Height;
								// The == 0 test takes the first child's value as the starting
								// point, because 0 here means "not set yet", not a real limit.
								if (paneMaxSize.Width > size.Width||paneMaxSize.Width == 0)
									paneMaxSize.Width = size.Width;
							}
								break;
							case ChildPaneStyle.VerticalSplit:
							{
								if ( size.Width == 0 )
								{
									widthMakesSense = false;
									if ( size.IsEmpty )
										break;
								}

								paneMaxSize.Width += size.Width;
								if (paneMaxSize.Height > size.Height||paneMaxSize.Height == 0)
									paneMaxSize.Height = size.Height;
							}
								break;								
							case ChildPaneStyle.SlidingGroup :
							case ChildPaneStyle.TabGroup :
							{
								if (paneMaxSize.Width > size.Width|| paneMaxSize.Width == 0)
									paneMaxSize.Width = size.Width;

								if (paneMaxSize.Height > size.Height|| paneMaxSize.Height == 0)
									paneMaxSize.Height = size.Height;
							}
								break;
						}
					}
				}

				// Each maximum is raised to at least the minimum so the range is never inverted.
				// For example, a max width of 50 with a min width of 80 becomes 80.
				Size minSize = this.ActualMinimumSize;

				if ( maxSize.IsEmpty == false )
				{
					if ( maxSize.Width < minSize.Width )
						maxSize.Width = minSize.Width;
					if ( maxSize.Height < minSize.Height )
						maxSize.Height = minSize.Height;
				}

				if ( paneMaxSize.IsEmpty == false )
				{
					if ( paneMaxSize.Width < minSize.Width )
						paneMaxSize.Width = minSize.Width;
					if ( paneMaxSize.Height < minSize.Height )
						paneMaxSize.Height = minSize.Height;
				}

				// If the settings wouldn't make sense so set the height/width to 0 so that we wont' limit the size
				if ( !heightMakesSense )
					paneMaxSize.Height = 0;
				if ( !widthMakesSense )
					paneMaxSize.Width = 0;

				if (maxSize.IsEmpty)
					return paneMaxSize;

				if (paneMaxSize.IsEmpty)
					return maxSize;

				// The smaller of the own and the children's maximums wins, except on an axis the
				// children leave unbounded.
				if ( maxSize.Width > paneMaxSize.Width && widthMakesSense )
					maxSize.Width = paneMaxSize.Width;
				if ( maxSize.Height > paneMaxSize.Height && heightMakesSense )
					maxSize.Height = paneMaxSize.Height;

				return maxSize;
			}
		}
        
		#endregion //ActualMaximumSize	

		#region SelectedTabIndex

		/// <summary>
		/// Returns/sets the visible child pane that is currently selected.
		/// </summary>
		/// <remarks>
		/// <p class="body">The <b>SelectedTabIndex</b> will only be defined when the <see cref="DockableGroupPane.ChildPaneStyle"/> for the current pane is set to eiher TabGroup or SlidingGroup. The property will return 0 when no child pane is currently selected or the ChildPaneStyle is set to any value other than TabGroup or SlidingGroup.</p>
		/// <p class="body">Setting the <b>SelectedTabIndex</b> to a value of zero will result in the current pane remaining unselected. Value above zero indicate the tab's position in the <see cref="DockableGroupPane.Panes"/> collection (1-based index).</p>
		/// </remarks>
		/// <seealso cref="DockableGroupPane.SelectedTabPane"/>
		[Browsable(false)]
		[DefaultValue(DockableGroupPane.DEFAULT_SELECTED_TAB_INDEX)]
		public int SelectedTabIndex
		{
			get
			{
				return this.selectedTabIndex;
			}
			// The value is stored before the manager check, so without a manager only the field
			// changes and TabInfo is not touched.
			set
			{
				if (value == selectedTabIndex) 
					return;

				selectedTabIndex = value;
				if (this.Manager == null)
					return;

				DockablePaneBase pane = SelectedTabPane;

				// TabInfo is created on demand here if it does not exist yet.
				TabItemBase tabItem = this.TabInfo.TabFromPane(pane);

				if ( tabItem != null )
					this.TabInfo.SelectedTab = tabItem;

				// Only tab and sliding groups resize and repaint on a selection change; split
				// styles show every child, so the selection does not affect their layout.
				switch (ChildPaneStyle)
				{
					case ChildPaneStyle.TabGroup:
					case ChildPaneStyle.SlidingGroup:
					{
						// throw this into the mix, since it affects panel sizing.
						SyncPaneSize();
						UIElement element = this.Element;
						if (element != null)
							element.DirtyChildElements();
					}
						break;
					default:
						break;
				}
			}
		}

		#endregion //SelectedTabIndex

		#region SelectedTabPane

		/// <summary>
		/// Returns/sets the visible child pane that is currently selected.
		/// </summary>
		/// <remarks>
		/// <p class="body">The <b>SelectedChild</b> will only be defined when the <see cref="DockableGroupPane.ChildPaneStyle"/> for the current pane is set to eiher TabGroup or SlidingGroup. The property will return a null value when no pane is previously selected or the ChildPaneStyle is set to any value other than TabGroup or SlidingGroup.</p>
		/// <p class="body">A null value indicates that no child pane is currently selected (<see cref="DockableGroupPane.SelectedTabIndex"/> is zero).</p>
		/// </remarks>
		/// <seealso cref="DockableGroupPane.SelectedTabIndex"/>
		internal DockablePaneBase SelectedTabPane
		{
			// This getter is not read-only: it can clamp or re-point selectedTabIndex and change
			// TabInfo.SelectedTab as a side effect, so reading it during layout can move the
			// selection.
			get
			{
				if (this.panes == null || this.panes.Count == 0)
				{
					return null;
				}

				// A negative index, which Reset stores as -1, means "no explicit choice": the
				// first visible pane is returned and the stored index stays negative.
				if (this.selectedTabIndex < 0)
				{
					return this.FirstVisiblePane;
				}

				// An index past the end is clamped to the last pane. For example, with 3 panes and
				// index 5 the index becomes 2.
				if (this.selectedTabIndex >= this.panes.Count)
				{
					this.selectedTabIndex = this.panes.Count - 1;
				}

				// The index is used directly as a zero-based position in Panes.
				DockablePaneBase selectedPane = this.panes[this.selectedTabIndex];

				// Prior to this change we were simply returning the pane from the panes
				// collection for the 1 based index without checking if it was visible.
				// This poses a problem with tab groups since it could return something
				// that is closed (invisible) and has no docked tab.
				//
				if ( !selectedPane.IsVisible )
				{
					DockablePaneBase nextVisiblePane = this.GetNextVisiblePane( selectedPane );

					// So first we will try to find the next visible pane in the tab group.
					if ( null != nextVisiblePane )
						selectedPane = nextVisiblePane;
					else
					{
						// But if we can't find a next visible pane then look at the previous visible pane.
						selectedPane = this.GetPreviousVisiblePane( selectedPane );
					}
				}

				// This can still be null when no pane is visible; the stored index is then left
				// unchanged.
				if ( null != selectedPane )
				{
					// So now re-synchronize the selected tab index with the actual selected pane
					// and not the other way round.
					//
					this.selectedTabIndex = this.panes.IndexOf( selectedPane );

					// Also make sure the tab infos are synchronized.
					//
					try
					{
							this.TabInfo.SelectedTab = selectedPane.Tab;
					}
					catch (Exception)
					{
					}
				}

				return selectedPane;
			}
			set
			{
				// If the pane is not in Panes, IndexOf gives -1, which the getter then treats as
				// "first visible pane".
				this.SelectedTabIndex = this.Panes.IndexOf(value);
			}
		}
		#endregion //SelectedTabPane

		#region ContainingControl

		internal protected override DockControlBase ContainingControl
		{
			get 
			{ 
				DockableGroupPane parent = this.Parent;

				if ( null != parent )
					return parent.ContainingControl;

				return null;
			}
		}
		#endregion //ContainingControl

		#region MaximizedChild

		/// <summary>
		/// Returns the first visible maximised child. If every visible child is minimised, one
		/// child must fill the group, so any maximised child is used, even a hidden one, and
		/// otherwise the first visible child. With no visible children, 0 equals 0, so that path is
		/// taken and can return null.
		/// </summary>
		internal DockablePaneBase MaximizedChild
		{
			get
			{
				int visibleChildren = 0;
				int minimizedChildren = 0;

				foreach (DockablePaneBase child in this.Panes)
				{
					if ( child.IsVisible )
					{
						visibleChildren++;

						if (child.Minimized)
							minimizedChildren++;
						else if (child.Maximized)
							return child;
						
					}
				}

				if ( visibleChildren == minimizedChildren )
				{
					foreach (DockablePaneBase child in this.Panes)
					{
						if ( child.Maximized )
							return child;
					}

					return this.FirstVisiblePane;
				}

				return null;
			}
		}

		internal bool HasMaximizedChild
		{
			get
			{
				return null != this.MaximizedChild;
			}
		}
		#endregion //MaximizedChild

		#region TabInfo
		internal DockTabInfo TabInfo
		{
			get
			{
				if (null == this.tabInfo)
				{
					this.tabInfo = new DockTabInfo( this );
				}

				return this.tabInfo;
			}
		}
		#endregion //TabInfo

		#region ContainsControlPane

		internal bool ContainsControlPane( bool recursive )
		{
			foreach ( DockablePaneBase child in this.Panes )
			{
				if ( child is DockableControlPane )
					return true;
				else if ( recursive && child is DockableGroupPane && ((DockableGroupPane)child).ContainsControlPane( recursive ) )
					return true;
			}

			return false;
		}

		#endregion //ContainsControlPane

		#region HasVisibleChildControlPane

		internal bool HasVisibleChildControlPane
		{
			get
			{
				foreach (DockablePaneBase child in this.Panes)
				{
					if ( child is DockableControlPane && child.IsVisible )
						return true;
					if ( child is DockableGroupPane && ((DockableGroupPane)child).HasVisibleChildControlPane )
						return true;
				}

				return false;
			}
		}

		#endregion //HasVisibleChildControlPane

		#region HasControlPaneWithFloatingParent

		internal bool HasControlPaneWithFloatingParent
		{
			get
			{
				foreach (DockablePaneBase child in this.Panes)
				{
					if ( child is DockableControlPane && child.ParentFloating != null )
						return true;
					if ( child is DockableGroupPane && ((DockableGroupPane)child).HasControlPaneWithFloatingParent )
						return true;
				}

				return false;
			}
		}

		#endregion //HasControlPaneWithFloatingParent

		#region HasControlPaneWithDockedParent

		internal bool HasControlPaneWithDockedParent
		{
			get
			{
				foreach (DockablePaneBase child in this.Panes)
				{
					if ( child is DockableControlPane && child.ParentDocked != null )
						return true;
					if ( child is DockableGroupPane && ((DockableGroupPane)child).HasControlPaneWithDockedParent )
						return true;
				}

				return false;
			}
		}

		#endregion //HasControlPaneWithDockedParent

		#region HasControlPaneWithoutFloatingParent

		internal bool HasControlPaneWithoutFloatingParent
		{
			get
			{
				foreach (DockablePaneBase child in this.Panes)
				{
					if ( child is DockableControlPane && child.ParentFloating == null )
						return true;
					if ( child is DockableGroupPane && ((DockableGroupPane)child).HasControlPaneWithoutFloatingParent )
						return true;
				}

				return false;
			}
		}

		#endregion //HasControlPaneWithoutFloatingParent

		#region HasControlPaneWithoutDockedParent

		internal bool HasControlPaneWithoutDockedParent
		{
			get
			{
				foreach (DockablePaneBase child in this.Panes)
				{
					if ( child is DockableControlPane && child.ParentDocked == null )
						return true;
					if ( child is DockableGroupPane && ((DockableGroupPane)child).HasControlPaneWithoutDockedParent )
						return true;
				}

				return false;
			}
		}

		#endregion //HasControlPaneWithoutDockedParent

		#region TabItemComparer

		internal PaneComparer TabItemComparer			
		{
			get
			{
				if (this.tabItemComparer == null)
				{
					this.tabItemComparer = new PaneComparer();
				}

				return this.tabItemComparer;
			}
		}
		#endregion //TabItemComparer

		#endregion //Properties

		#region Methods

		#region Public

		#region GetObjectData

		/// <summary>
		/// Returns serialization values for the pane.
		/// </summary>
		/// <param name="info">A <see cref="SerializationInfo"/> object that contains the information required to serialize the <see cref="DockablePaneBase"/> object.</param>
		/// <param name="context">A <see cref="StreamingContext"/> object that contains the source and destination of the serialized stream associated with the <see cref="DockablePaneBase"/> object.</param>
		public override void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			base.GetObjectData(info, context);

			if (this.ShouldSerializePanes())
			{
				Utils.SerializeProperty(info, "Panes", this.panes);
			}
            
			if (this.ShouldSerializeDefaultPaneSettings())
			{
				Utils.SerializeProperty(info, "DefaultPaneSettings", this.defaultPaneSettings);
			}

			if (this.ShouldSerializeGroupSettings())
			{
				Utils.SerializeProperty(info, "GroupSettings", this.groupSettings);
			}

			if (this.ChildPaneStyle != DefaultChildPaneStyle)
			{                
				Utils.SerializeProperty(info, "ChildPaneStyle", this.childPaneStyle);
			}
            
			// SelectedTabIndex is always written, unlike the other values, and it is read through
			// the SelectedTabPane-aware getter rather than a ShouldSerialize check.
			Utils.SerializeProperty(info, "SelectedTabIndex", this.SelectedTabIndex);
		}
		#endregion //GetObjectData        

		#region Reset

		/// <summary>
		/// Resets the pane's appearance to its default state.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public override void Reset()
		{
			base.Reset();        
            
			this.ResetPanes();
			this.ResetDefaultPaneSettings();
			this.ResetGroupSettings();
			this.ChildPaneStyle = DefaultChildPaneStyle;
			// -1 leaves the selection unset, so SelectedTabPane falls back to the first visible
			// pane.
			this.SelectedTabIndex = -1;
		}
		#endregion //Reset

		#region Close

		/// <summary>
		/// Closes the <see cref="DockableGroupPane"/>.
		/// </summary>
		public override void Close(bool closeChildPanes)
		{
			// Unpinned children are left open when the group closes.
			if (closeChildPanes)
			{
				foreach (DockablePaneBase pane in this.Panes)
				{
					if (!pane.IsUnpinned)
						pane.Close(closeChildPanes);
				}
			}

			base.Close(closeChildPanes);
		}
		#endregion //Close

		#region GetNextVisiblePane

		/// <summary>
		/// Returns the next visible pane in the collection.
		/// </summary>
		/// <param name="pane">The pane to return the next visible pane from. If pane is null, then <see cref="FirstVisiblePane"/> is returned.</param>
		/// <returns>The next visible pane or null if the pane specified is not in the collection or there is no next visible pane.</returns>
		/// <seealso cref="FirstVisiblePane"/>
		/// <seealso cref="GetPreviousVisiblePane"/>
		/// <seealso cref="DockablePaneBase.Activate"/>
		public DockablePaneBase GetNextVisiblePane(DockablePaneBase pane)
		{
			if (null == pane)
				return this.FirstVisiblePane;

			int index = this.Panes.IndexOf(pane);

			if (index < 0)
				return null;

			for (int i = index + 1; i < this.Panes.Count; i++)
			{
				DockablePaneBase nextPane = this.Panes[i];

				if (nextPane.IsVisible)
					return nextPane;
			}

			return null;
		}
		#endregion //GetNextVisiblePane

		#region GetPreviousVisiblePane

		/// <summary>
		/// Returns the previous visible pane in the collection.
		/// </summary>
		/// <param name="pane">The pane to return the next visible pane from. If pane is null, then <see cref="LastVisiblePane"/> is returned.</param>
		/// <returns>The previous visible pane or null if the pane specified is not in the collection or there is no next visible pane.</returns>
		/// <seealso cref="GetNextVisiblePane"/>
		/// <seealso cref="LastVisiblePane"/>
		/// <seealso cref="DockablePaneBase.Activate"/>
		public DockablePaneBase GetPreviousVisiblePane(DockablePaneBase pane)
		{
			if (null == pane)
				return this.LastVisiblePane;

			int index = this.Panes.IndexOf(pane);

			if (index < 0)
				return null;

			for (int i = index - 1; i >= 0; i--)
			{
				DockablePaneBase prevPane = this.Panes[i];

				if (prevPane.IsVisible)
					return prevPane;
			}

			return null;
		}
		#endregion //GetPreviousVisiblePane

		#region Pin

		/// <summary>
		/// Pins the <see cref="DockableGroupPane"/> and all its child panes.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public override void Pin()
		{
			base.Pin();

			// Closed children are skipped, so pinning the group does not change their pin state.
			foreach (DockablePaneBase pane in this.Panes)
			{
				if (!pane.Closed)
					pane.Pin();
			}
		}
		#endregion //Pin

		#region Unpin

		/// <summary>
		/// Unpins the <see cref="DockableGroupPane"/> and all its child panes.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public override void Unpin()
		{
			base.Unpin();

			foreach (DockablePaneBase pane in this.Panes)
			{
				if (!pane.Closed)
					pane.Unpin();
			}
		}
		#endregion //Unpin

		#region ShowChildPanes

		/// <overloads>Shows the child panes contained within the current <see cref="DockableGroupPane"/>.</overloads>
		/// <summary>
		/// Shows the child panes contained within the current <see cref="DockableGroupPane"/>.
		/// </summary>
		/// <seealso cref="DockableGroupPane.ShowChildPanes(bool)"/>
		public virtual void ShowChildPanes()
		{
			this.ShowChildPanes( false );
		}

		/// <summary>
		/// Shows the child panes contained within the current <see cref="DockableGroupPane"/>.
		/// </summary>
		/// <param name="pinChildPanes">True or false to indicate if child panes should be pinned when shown.</param>
		/// <seealso cref="DockableGroupPane.ShowChildPanes()"/>
		public virtual void ShowChildPanes( bool pinChildPanes )
		{
			// Reopens the whole subtree, and the group itself last; nested groups are opened by
			// their own recursive call.
			foreach ( DockablePaneBase child in this.Panes )
			{
				if ( child is DockableControlPane )
				{
					if ( pinChildPanes )
						((DockableControlPane)child).Pinned = true;

					child.Closed = false;
				}
				else if ( child is DockableGroupPane )
				{
					((DockableGroupPane)child).ShowChildPanes( pinChildPanes );
				}
			}

			this.Closed = false;            
			return;		
		}
		#endregion //ShowChildPanes

		#region ToString

		/// <summary>
		/// Returns the text representation of the object.
		/// </summary>
		/// <returns>Text representation of the object.</returns>
		public override string ToString()
		{
			string strKey = this.Key;
			string strKeyText =  (null != strKey && 0 < strKey.Length) ? " - " + strKey : string.Empty;
			return "DockableGroupPane (" + this.ChildPaneStyle.ToString() + ")" + strKeyText;
		}
		#endregion //ToString

		#region Activate

		/// <summary>
		/// Attempts to transfer input focus to the current <see cref="DockablePaneBase"/> or its child panes.
		/// </summary>
		/// <returns>True if one of the current pane's child panes receives input focus.</returns>
		/// <seealso cref="DockablePaneBase.Focus()"/>
		/// <seealso cref="DockablePaneBase.IsVisible"/>
		/// <seealso cref="DockablePaneBase.IsInFloatingWindow"/>
		/// <seealso cref="DockablePaneBase.IsInFlyout"/>
		public override bool Activate()
		{
			// In tab and sliding groups the selected tab gets the first try, and the other visible
			// children are tried only if it refuses.
			if (this.IsActive)
				return true;

			if (this.childPaneStyle == ChildPaneStyle.TabGroup ||
				this.childPaneStyle == ChildPaneStyle.SlidingGroup)
			{
				DockablePaneBase visiblePane = this.SelectedTabPane;

				if (visiblePane != null)
				{
					if (visiblePane.Activate())
						return true;
				}
			}

			foreach (DockablePaneBase child in this.Panes)
			{
				if (child.IsVisible)
				{
					if ( child.Activate())
					{
						return true;
					}
				}
			}

			return false;
		}
		#endregion Activate

		#region Contains

		/// <summary>
		/// Returns true if the pane or one of its child panes belongs to the <see cref="Panes"/> collection.
		/// </summary>
		/// <param name="pane">Pane to check membership for.</param>
		/// <param name="recursive">If True the pane will check to see if its child panes also belong to the current pane's <see cref="DockablePanesCollection"/> object.</param>
		public bool Contains( DockablePaneBase pane, bool recursive )
		{
			foreach ( DockablePaneBase p in this.Panes )
			{
				if ( pane == p )
					return true;
				else if ( recursive && p is DockableGroupPane && ((DockableGroupPane)p).Contains( pane, recursive ) )
					return true;
			}

			return false;
		}
		#endregion //Contains

		#endregion //Public

		#region Internal

		#region InitControl

		/// <summary>
		/// The early return keeps handlers from being subscribed twice when the same manager is set
		/// again. Sub-objects created lazily before a manager existed have no handler yet, and they
		/// get one here.
		/// </summary>
		internal protected override void InitControl(UltraDockManager manager)
		{
			if ( manager == this.Manager )
				return;
			
			base.InitControl (manager);            
			
			// Only objects that already exist are attached here. Ones created later are attached
			// by their own lazy getters, because Manager is set by then.
			if ( null != this.panes )
			{
				this.panes.AttachToManager( manager, this );
				this.panes.SubObjectPropChanged += this.SubObjectPropChangeHandler;
			}

			if (this.defaultPaneSettings != null)
			{
				//Initalize the manager for our DefaultPaneSettings
				this.defaultPaneSettings.SetDockManager(manager);
				this.defaultPaneSettings.SubObjectPropChanged += this.SubObjectPropChangeHandler;
			}

			if (this.groupSettings != null)
			{
				//Initalize the manager for our GroupSettings
				this.groupSettings.SetDockManager(manager);
				this.groupSettings.SubObjectPropChanged += this.SubObjectPropChangeHandler;
			}

			this.SyncPaneSize();
		}
		#endregion //InitControl

		#region HideControls

		internal protected override void HideControls()
		{
			foreach (DockablePaneBase child in this.Panes)
			{
				if (child.IsVisible)
					child.HideControls();
			}
		}

		#endregion //HideControls

		#region CanParent

		/// <summary>
		/// Any pane except itself or null is accepted, subject to the ancestors' own rules.
		/// </summary>
		internal protected override bool CanParent(DockablePaneBase pane)
		{
			if (pane == this || null == pane)
				return false;
            
			if (this.Parent == null)
				return true;

			return this.Parent.CanParent(pane);
		}
		#endregion //CanParent

		#region CanDetachChildPane

		/// <summary>
		/// Detaching needs at least two visible children, and tab and sliding groups never allow
		/// it.
		/// </summary>
		internal bool CanDetachChildPane( DockablePaneBase pane )
		{
			if ( !this.Panes.Contains( pane ) || this.Panes.GetVisibleCount( ) < 2 )
				return false;

			switch ( this.ChildPaneStyle )
			{
				case ChildPaneStyle.TabGroup:
				case ChildPaneStyle.SlidingGroup:
					return false;
				default:
					return true;
			}
		}
		#endregion //CanDetachChildPane

		#region IsChildCollapsed

		internal bool IsChildCollapsed( DockablePaneBase pane )
		{
			if ( null == pane )
				throw new ArgumentNullException( ResourceStringLookup.GetString( "LE_V2_Exception_6" ) );

			if ( !this.Panes.Contains( pane ) )
				throw new NotSupportedException( ResourceStringLookup.GetString( "LE_V2_Exception_7" ) );
			
			// A maximised sibling collapses every other child, whatever that child's own Minimized
			// flag says.
			DockablePaneBase maxedChild = this.MaximizedChild;
			if ( pane == maxedChild )
				return false;
			else if ( null != maxedChild )
				return true;
			else
				return pane.Minimized;
		}
		#endregion // IsChildCollapsed

		#region GetVisibleIndex

		/// <summary>
		/// This is the position among visible children only, or -1 if the pane is hidden or not a
		/// child.
		/// </summary>
		internal int GetVisibleIndex( DockablePaneBase pane )
		{
			int pos = 0;

			foreach ( DockablePaneBase child in this.Panes )
			{
				if ( child.IsVisible )
				{
					if ( child == pane )
						return pos;
					else
						pos++;
				}
			}

			return -1;
		}
		#endregion //GetVisibleIndex

		#region CreateNewPane

		internal protected override DockablePaneBase CreateNewPane()
		{
			return new DockableGroupPane();
		}

		#endregion //CreateNewPane        
        
		#region InitializeFrom

		/// <summary>
		/// General copies the fields directly without the ChildPaneStyle setter, so no resize or
		/// change notification happens. Settings are copied only when the source has values worth
		/// serializing; otherwise existing local values are reset.
		/// </summary>
		internal protected override void InitializeFrom(DockablePaneBase source, PropertyCategories categories)
		{
			if ( categories == PropertyCategories.None )
				return;

			base.InitializeFrom(source, categories);
            
			DockableGroupPane groupSource = source as DockableGroupPane;

			if (groupSource == null)
				return;

			if (0 != (categories & PropertyCategories.GroupSettings))
			{
				if (groupSource.HasGroupSettings && groupSource.ShouldSerializeGroupSettings())
				{
					this.GroupSettings.InitializeFrom(groupSource.GroupSettings);
				}
				else if (this.ShouldSerializeGroupSettings())
				{
					this.GroupSettings.Reset();
				}
			}
            
			if (0 != (categories & PropertyCategories.DefaultPaneSettings))
			{
				if (groupSource.HasDefaultPaneSettings && groupSource.ShouldSerializeDefaultPaneSettings())
				{
					this.DefaultPaneSettings.InitializeFrom(groupSource.DefaultPaneSettings);
				}
				else if (this.ShouldSerializeDefaultPaneSettings())
				{
					this.DefaultPaneSettings.Reset();
				}
			}
			if (0 != (categories & PropertyCategories.General))
			{
				this.childPaneStyle = groupSource.childPaneStyle;
				this.selectedTabIndex = groupSource.selectedTabIndex;
			}
		}
		#endregion //InitializeFrom

		#region CountVisibleControlPanes

		internal int CountVisibleControlPanes()
		{
			return CountVisibleControlPanes( this );
		}

		/// <summary>
		/// Hidden groups are not descended into, so their control panes never count.
		/// </summary>
		private int CountVisibleControlPanes( DockableGroupPane group )
		{
			int visiblePanes = 0;

			foreach (DockablePaneBase child in group.Panes)
			{
				if ( child is DockableControlPane && child.IsVisible )
				{
					visiblePanes++;
					continue;
				}

				if ( child is DockableGroupPane && child.IsVisible )
					visiblePanes += this.CountVisibleControlPanes( child as DockableGroupPane );
			}

			return visiblePanes;
		}

		#endregion //CountVisibleControlPanes

		#region OnSubObjectPropChanged

		/// <summary>
		/// Invoked when a property of a sub object changes.
		/// </summary>
		/// <param name="propChange">Property change notification information</param>
		protected override void OnSubObjectPropChanged(PropChangeInfo propChange)
		{
			if (propChange.Source == this.panes)
			{
				// propChange is its own trigger when the collection itself changed (add, remove or
				// reorder), not a property of a child.
				PropChangeInfo precursor = propChange.FindTrigger(null);

				if (propChange == precursor)
				{
					this.SyncPaneSize();
				}
				else if (precursor.PropId is PropertyIds)
				{
					// The panes may have been removed from the collection 
					// earlier.
					//
					DockablePaneBase childPane = precursor.Source as DockablePaneBase;
					// A notification can arrive for a child that has already been removed, so it
					// is ignored before any cast or resize.
					if (childPane == null || this.panes.Contains(childPane) == false)
					{
						// do nothing
					}
					else
					{
						switch ((PropertyIds)precursor.PropId)
						{
							// Maximised is kept exclusive among visible children: when one child
							// becomes maximised, the others are cleared. Clearing those flags
							// raises further notifications that come back through this handler.
							case PropertyIds.Maximized:
								if ( ((DockablePaneBase)precursor.Source).Maximized )
								{
                                    foreach ( DockablePaneBase child in this.panes )
                                    {
                                        if (child.IsVisible)
                                        { 
                                            if ( child != precursor.Source )
                                                child.Maximized = false;
                                        }
                                    }
								}
                                this.SyncPaneSize();
                                break;
							case PropertyIds.Closed:
							case PropertyIds.IsSelectedTab:
							case PropertyIds.Minimized:
							case PropertyIds.Size:
								this.SyncPaneSize();
								break;
						}
					}
				}

				// Every change from the collection is passed up, whether or not it caused a
				// resize.
				this.NotifyPropChange(PropertyIds.Panes, propChange);
			}
			else if (propChange.Source == this.defaultPaneSettings)
			{
				this.DirtyUIElement();
				this.ProcessPaneSize( true, this.Size );
				this.NotifyPropChange(PropertyIds.DefaultPaneSettings, propChange);
			}
			else if (propChange.Source == this.groupSettings)
			{
				this.DirtyUIElement();
				this.ProcessPaneSize( true, this.Size );
				this.NotifyPropChange(PropertyIds.GroupSettings, propChange);
			}

			base.OnSubObjectPropChanged(propChange);
		}
		#endregion //OnSubObjectPropChanged

		#region PropertyChanged

		/// <summary>
		/// PropertyChanged ocurrs when the property value of a sub object changes.
		/// </summary>
		/// <param name="propId">Describes the property change.</param>
		protected override void PropertyChanged(PropertyIds propId)
		{
			switch (propId)
			{
				case PropertyIds.ChildPaneStyle:
					this.SyncPaneSize();
					this.DirtyUIElement();
					break;
			}
			base.PropertyChanged(propId);
		}

		#endregion //PropertyChanged        

		#region ItemAdded/ItemRemoved

		/// <summary>
		/// Notification that a new pane has been added to the collection.
		/// </summary>
		/// <param name="pane">Newly added pane</param>
		protected internal virtual void ItemAdded(DockablePaneBase pane)
		{
			// Parent links are set only when the group is already attached to a manager and dock
			// area; otherwise OnAddedToCollection and ApplyDockedState set them later.
			if (null != this.Manager && null != this.DockAreaPane)
			{
				if (this.DockedState == DockedState.Docked)
					pane.SetDockedParent(this);
				else
					pane.SetFloatingParent(this);

				pane.InitControl(this.Manager);
			}

			// Unpinned panes get no tab in the group.
			if (pane.IsUnpinned == false)
				this.TabInfo.Tabs.Add(pane.Tab);
            
			this.DirtyTabGroups();
		}

		/// <summary>
		/// Notification that a pane has been removed from the collection.
		/// </summary>
		/// <param name="pane">Pane being removed.</param>
		protected internal virtual void ItemRemoved(DockablePaneBase pane)
		{
			this.TabInfo.Tabs.Remove( pane.Tab );                        
            
			this.DirtyTabGroups();
		}

		/// <summary>
		/// Sorting needs a manager; without one, the tab order is left as it is.
		/// </summary>
		private void DirtyTabGroups()
		{
			if ( this.Manager == null )
				return;

			this.TabInfo.Sort( this.TabItemComparer );
		}

		/// <summary>
		/// Applies the docked or floating parent link to the whole subtree, not only to direct
		/// children.
		/// </summary>
		internal void ApplyDockedState( DockedState dockedState )
		{
			foreach ( DockablePaneBase child in this.Panes )
			{
				if ( dockedState == DockedState.Docked )
					child.SetDockedParent( this );
				else
					child.SetFloatingParent( this );

				if ( child is DockableGroupPane )
					((DockableGroupPane)child).ApplyDockedState( dockedState );
			}
		}

		#endregion //ItemAdded/ItemRemoved

		#region OnAddedToCollection

		protected override void OnAddedToCollection(KeyedSubObjectsCollectionBase primaryCollection)
		{
			base.OnAddedToCollection (primaryCollection);

			// Update the parent on all the children if we are associated with
			// an actual UltraDockManager
			if ( null != this.DockAreaPane )
				this.ApplyDockedState(this.DockedState);
		}
		#endregion //OnAddedToCollection        

		#region DeserializationCallback

		/// <summary>
		/// The base handler runs first, then each child is told this group is its parent.
		/// </summary>
		internal protected override void DeserializationCallback(DockableGroupPane parentPane)
		{
			base.DeserializationCallback(parentPane);
            
			foreach ( DockablePaneBase pane in this.Panes )
			{
				pane.DeserializationCallback( this );
			}
		}
		#endregion //DeserializationCallback

		#region ContentsMargins

		/// <summary>
		/// The tab strip takes margin space only in tab groups with more than one visible child; a
		/// single visible child has no tabs.
		/// </summary>
		internal protected override Margins ContentsMargins
		{
			get
			{
				Margins margins = base.ContentsMargins;
                
				if ( this.ChildPaneStyle == ChildPaneStyle.TabGroup && this.Panes.GetVisibleCount() > 1 )
				{
					GroupSettingsResolved resolved = this.GroupSettingsResolved;
					Size size = this.TabInfo.GetRequiredSize();

					switch (resolved.TabLocation)
					{
						case Location.Left :
							margins.Left += size.Width;
							break;
						case Location.Right :
							margins.Right += size.Width;
							break;
						case Location.Top :
							margins.Top += size.Height;
							break;
						case Location.Bottom :
							margins.Bottom += size.Height;
							break;
					}
				}

				return margins;
			}		
		}


		#endregion //ContentsMargins

		#region CalculateSplitBounds

		/// <summary>
		/// Works on the split axis only: width for VerticalSplit, height otherwise, whatever the
		/// out names say. heightDiff is how far A may grow (B shrinks), and widthDiff is the
		/// negative amount A may shrink (B grows). For example, if A shows 100 (min 40, no max) and
		/// B shows 120 (min 50, max 150), then heightDiff = min(120-50, unbounded) = 70 and
		/// widthDiff = -min(100-40, 150-120) = -30.
		/// </summary>
		internal void CalculateSplitBounds( DockablePaneBase paneA, DockablePaneBase paneB,
			out int widthDiff, out int heightDiff )
		{
			bool vertical = this.ChildPaneStyle == ChildPaneStyle.VerticalSplit;
			
			System.Drawing.Size paneAMinSize = paneA.MinimumSizeResolved;
			System.Drawing.Size paneAMaxSize = paneA.MaximumSizeResolved;
			System.Drawing.Size paneBMinSize = paneB.MinimumSizeResolved;
			System.Drawing.Size paneBMaxSize = paneB.MaximumSizeResolved;
			System.Drawing.Size paneADisplaySize = paneA.DisplaySize;
			System.Drawing.Size paneBDisplaySize = paneB.DisplaySize;

			int minSizeA = vertical ? paneAMinSize.Width  : paneAMinSize.Height;
			int maxSizeA = vertical ? paneAMaxSize.Width  : paneAMaxSize.Height;
			int minSizeB = vertical ? paneBMinSize.Width  : paneBMinSize.Height;
			int maxSizeB = vertical ? paneBMaxSize.Width  : paneBMaxSize.Height;
			int displaySizeA = vertical ? paneADisplaySize.Width : paneADisplaySize.Height;
			int displaySizeB = vertical ? paneBDisplaySize.Width : paneBDisplaySize.Height;

			// If either pane has a min at or above its max, the split is fixed and cannot move
			// either way.
			if ( minSizeA >= maxSizeA && maxSizeA != 0 || minSizeB >= maxSizeB && maxSizeB != 0 )
			{
				heightDiff = widthDiff = 0;
				return;
			}

			if ( maxSizeA != 0 && displaySizeA >= maxSizeA )
				heightDiff = 0;
			else if ( displaySizeB <= minSizeB )
				heightDiff = 0;
			else if ( maxSizeA != 0 )
				heightDiff = Math.Min( displaySizeB - minSizeB, maxSizeA - displaySizeA );
			else				
				heightDiff = displaySizeB - minSizeB;

			if ( maxSizeB != 0 && displaySizeB >= maxSizeB )
			{
				widthDiff = 0;
				return;
			}
			
			if ( displaySizeA <= minSizeA )
			{
				widthDiff = 0;
				return;
			}
			
			if ( maxSizeB != 0 )
				widthDiff = -Math.Min( displaySizeA - minSizeA, maxSizeB - displaySizeB );
			else
				widthDiff = -(displaySizeA - minSizeA);
		}
		#endregion //CalculateSplitBounds

		#region SyncSlidingGroupTabSize

		/// <summary>
		/// Every visible non-selected pane keeps its own sliding-group size along the stacking axis
		/// and takes the full extent across it; the selected pane gets whatever remains. For
		/// example, a vertical button stack with 300 width and two other panes of width 40 leaves
		/// 220 for the selected pane. The remainder is not clamped and can go negative.
		/// </summary>
		private void SyncSlidingGroupTabSize(Size availableSize)
		{
			DockablePaneBase selPane = this.SelectedTabPane;
			if ( null == selPane )
			{
				selPane = this.FirstVisiblePane;

				if ( null == selPane )
					return;
			}

			//Determine the size for the DockableGroupPane
			//based on the SelectedPane, then set all the others
			//accordingly.
			//
			bool vertical = selPane.HasVerticalSlidingGroupButton;

			Size remainingSize = availableSize;

			foreach (DockablePaneBase pane in this.Panes)
			{
				if (pane != selPane && pane.IsVisible)
				{
					Size temp = pane.Metrics.SlidingGroupSize;

					if ( vertical )
						temp.Height = remainingSize.Height;
					else
						temp.Width = remainingSize.Width;

					pane.InternalProcessPaneSize( false, availableSize, temp );

					if ( vertical )
						remainingSize.Width -= temp.Width;
					else
						remainingSize.Height -= temp.Height;
				}
			}

			selPane.InternalProcessPaneSize( false, availableSize, remainingSize );			
		}
		#endregion //SyncSlidingGroupTabSize

		#region InternalProcessPaneSize

		/// <summary>
		/// This returns before touching tabs while layout is suspended, so tab entries can lag
		/// behind Panes until the next unsuspended pass.
		/// </summary>
		internal protected override void InternalProcessPaneSize(bool enforceMinMax, Size newSize, Size displaySize)
		{
			if (IsLayoutSuspended)
				return;

			//Need the SelectedTabIndex when we resize ourself so we have a UIElement for tabgroups
			//and we want to make sure the tabitem index and entries match.
			this.TabInfo.AssociatedControl = this.ContainingControl;

			this.TabInfo.AvailableSize = newSize;

			// Restores tabs for pinned panes that are missing, for example after being unpinned
			// and pinned again. Unpinned panes are never given a tab here.
			foreach (DockablePaneBase pane in this.Panes)
			{
				if ( pane.IsUnpinned == false && !this.TabInfo.Tabs.Contains( pane.Tab ) )
				{
					this.TabInfo.Tabs.Add( pane.Tab );
				}
			}

			base.InternalProcessPaneSize (enforceMinMax, newSize, displaySize);
		}

		#endregion //InternalProcessPaneSize

		#region AdjustChildPaneSize

		/// <summary>
		/// Sizes the child panes according to the <see cref="ChildPaneStyle"/>.
		/// </summary>
		protected override void AdjustChildPaneSize()
		{
			Size remainingSize = ContentsAreaSize;

			switch (this.childPaneStyle)
			{
				case ChildPaneStyle.SlidingGroup:
					SyncSlidingGroupTabSize( remainingSize );
					break;
				case ChildPaneStyle.TabGroup:
				{
					foreach (DockablePaneBase pane in this.Panes)
					{
						pane.InternalProcessPaneSize(false, remainingSize, remainingSize);
					}
				}
					break;
				case ChildPaneStyle.VerticalSplit:
				case ChildPaneStyle.HorizontalSplit:
					DoSplitterBarLayout( remainingSize );
					break;
			}

		}

		#endregion //AdjustChildPaneSize

		#region DoSplitterBarLayout

		/// <summary>
		/// Shares the space among the visible child panes side by side (vertical split) or one above
		/// the other (horizontal split), in proportion to their sizes, less the splitter bars
		/// between them.
		/// </summary>
		private void DoSplitterBarLayout(Size remainingSize)
		{
			bool vertical = this.ChildPaneStyle == ChildPaneStyle.VerticalSplit;
			System.Collections.ArrayList visiblePanes = new System.Collections.ArrayList();
			long total = 0;

			foreach (DockablePaneBase pane in this.Panes)
			{
				if (pane.IsVisible && !pane.IsUnpinned)
				{
					visiblePanes.Add(pane);
					total += vertical ? pane.Size.Width : pane.Size.Height;
				}
			}

			if (visiblePanes.Count == 0)
				return;

			int splitterWidth = null == this.Manager ? 0 : this.Manager.SplitterBarWidth;
			int available = Math.Max(0, (vertical ? remainingSize.Width : remainingSize.Height) - splitterWidth * (visiblePanes.Count - 1));
			int used = 0;

			for (int i = 0; i < visiblePanes.Count; i++)
			{
				DockablePaneBase pane = (DockablePaneBase)visiblePanes[i];
				int extent = vertical ? pane.Size.Width : pane.Size.Height;
				int display = i == visiblePanes.Count - 1 ? available - used
					: total > 0 ? (int)(available * extent / total) : available / visiblePanes.Count;
				used += display;

				Size displaySize = vertical ? new Size(display, remainingSize.Height) : new Size(remainingSize.Width, display);
				pane.InternalProcessPaneSize(false, pane.Size, displaySize);
			}
		}

		#endregion //DoSplitterBarLayout

		#region SplitterBarMoved

		/// <summary>
		/// Moves the bar by delta and keeps each pair's sum fixed. The stored sizes are scaled by
		/// the new display ratio. For example, display 100/200 with delta 30 becomes 130/170, ratio
		/// 130/300; with stored sizes 150/150 (total 300) the result is 130/170. The cast
		/// truncates, and the remainder goes to the after pane so the total is kept exactly.
		/// </summary>
		internal protected virtual void SplitterBarMoved(DockablePaneBase childBefore, DockablePaneBase childAfter, System.Drawing.Point ptDelta)
		{
			Size sizeBefore = childBefore.Size;
			Size sizeAfter = childAfter.Size;
			Size displaySizeBefore = childBefore.DisplaySize;
			Size displaySizeAfter = childAfter.DisplaySize;
			bool vertical = this.ChildPaneStyle == ChildPaneStyle.VerticalSplit;
			int totalBefore = vertical ? sizeBefore.Width : sizeBefore.Height;
			int totalAfter = vertical ? sizeAfter.Width : sizeAfter.Height;
			int displayBefore = vertical ? displaySizeBefore.Width : displaySizeBefore.Height;
			int displayAfter = vertical ? displaySizeAfter.Width : displaySizeAfter.Height;
			int delta = vertical ? ptDelta.X : ptDelta.Y;

			// The sum of the sizes before and after should not change
			//
			int displayTotal = displayBefore + displayAfter;

			displayBefore += delta;
			displayAfter -= delta;

			// Math.Max prevents division by zero when both panes show a size of 0.
			decimal newBeforeRatio = (decimal)displayBefore / Math.Max( displayTotal, 1);

			// Now calculate a consistent set of sizes
			//
			int total = totalBefore + totalAfter;
			int newSizeBefore = (int)(newBeforeRatio * total);
			int newSizeAfter = total - newSizeBefore;

			// Update the child sizes
			//
			if ( vertical )
			{
				sizeBefore.Width = newSizeBefore;
				sizeAfter.Width = newSizeAfter;
				displaySizeBefore.Width = displayBefore;
				displaySizeAfter.Width = displayAfter;
			}
			else
			{
				sizeBefore.Height = newSizeBefore;
				sizeAfter.Height = newSizeAfter;
				displaySizeBefore.Height = displayBefore;
				displaySizeAfter.Height = displayAfter;
			}

			// Let each stand on its own
			//
			childBefore.InternalProcessPaneSize( false, sizeBefore, displaySizeBefore );
			childAfter.InternalProcessPaneSize( false, sizeAfter, displaySizeAfter );

			this.DirtyUIElement();
		}
		#endregion //SplitterBarMoved     

		#endregion //Internal

		#region Explicit ISerializable Implementation
		void ISerializable.GetObjectData(SerializationInfo info, StreamingContext context)
		{
			this.GetObjectData(info, context);
		}
		#endregion //Explicit ISerializable Implementation

		#endregion //Methods
	}
}
