using System;
using System.ComponentModel;
using System.Drawing;
using System.Runtime.Serialization;
using Infragistics.Shared.Serialization;
using Infragistics.Shared;
using System.Windows.Forms;
using Infragistics.Win;
using Infragistics.Win.UltraWinDock;
namespace Infragistics.Win.UltraWinDock
{	
	#region DockablePaneBase
	/// <summary>
	/// Base class for <see cref="DockableControlPane"/> and
	/// <see cref="DockableGroupPane"/>.
	/// </summary>
	[Serializable()]
	[TypeConverter( typeof( PaneBaseConverter ) )]
	public abstract class DockablePaneBase : KeyedSubObjectBase, ISerializable, ICloneable
	{
		#region Constants
		internal static readonly Size MinimumBoundSize = new Size( -1, -1 );
		internal static readonly Size FallbackPaneSize = new Size( 100, 300 );
		internal const int NoIndex = -1;
		#endregion //Constants

		#region Member Variables

		private UltraDockManager		manager = null;
		private Guid					m_internalId;
		private string					internalIdString = null;
		private string					text = string.Empty;
		private string					textTab = null;
		private string					toolTipCaption = string.Empty;
		private string					toolTipTab = null;
		private bool					closed = false;
		private DockableGroupPane		floatingParentPane = null;
		private DockableGroupPane		dockedParentPane = null;
		private Guid					floatingParentId = Guid.Empty;
		private Guid					dockedParentId = Guid.Empty;
		private int						floatingIndex = NoIndex;
		private int						dockedIndex = NoIndex;
		private bool					maximized = false;
		private bool					minimized = false;
		private PaneSettings			settings = null;
		private PaneSettingsResolved	settingsResolved = null;


		private Size					minimumSize		= MinimumBoundSize;
		private Size					maximumSize		= MinimumBoundSize;
		private PaneMetrics				metrics			= null;
		private bool					isInitialized	= false;

		private DockTabItem				tab = null;

		// positioning
		private bool					automaticallyGenerated = false;
		private bool					isBeingRepositioned = false;

		private Size					dockedSize			= Size.Empty;
		private Size					floatingSize		= Size.Empty;

		private Size					contentsAreaSize	= Size.Empty;

		private	Size					specifiedSize = MinimumBoundSize;
		private Size					displaySize		= MinimumBoundSize;

		#endregion Member Variables

		#region Constructor
		/// <summary>
		/// Initializes a new pane.
		/// </summary>
		protected DockablePaneBase()
			: this( (string)null ) 
		{
		}


		/// <summary>
		/// Initializes a new pane with the specified key.
		/// </summary>
		/// <param name="key">Key of the pane.</param>
		protected DockablePaneBase( string key )
			: base( key )
		{
			m_internalId = Guid.NewGuid();
		}

		/// <summary>
		/// Initializes a new pane with the specified key and text.
		/// </summary>
		/// <param name="key">Key of the pane.</param>
		/// <param name="text">Text of the pane.</param>
		protected	DockablePaneBase( string key, string text )
			: this( key )
		{
			this.text = text;
		}

		/// <summary>
		/// Initializes a new pane with the specified id and parent information.
		/// </summary>
		/// <param name="internalId">Id of the pane.</param>
		/// <param name="floatingParentId">Id of the floating parent.</param>
		/// <param name="floatingIndex">Index within the floating parent.</param>
		/// <param name="dockedParentId">Id of the docked parent.</param>
		/// <param name="dockedIndex">Index within the docked parent.</param>
		protected	DockablePaneBase( Guid internalId
									, Guid floatingParentId, int floatingIndex
									, Guid dockedParentId, int dockedIndex )
		{
			// if we weren't supplied a guid for the id, generate one
			if ( Guid.Empty == internalId )
			{
				m_internalId = Guid.NewGuid();
			}
			else
			{
				m_internalId = internalId;
			}

			this.floatingParentId = floatingParentId;
			this.dockedParentId = dockedParentId;
			this.floatingIndex = floatingIndex;
			this.dockedIndex = dockedIndex;
			
		}



		/// <summary>
		/// Constructor used during deserialization.
		/// </summary>
		/// <param name="info">Serialization information.</param>
		/// <param name="context">Streaming context.</param>
		protected	DockablePaneBase( SerializationInfo info, StreamingContext context )
		{
			// Iterate through all serialized properties
			foreach ( SerializationEntry entry in info )
			{				
				// Unknown entry names are ignored, and every field not present keeps its
				// initializer, so a stream that lacks an entry loads with that property's default.
				switch ( entry.Name )
				{
					case "Tag":
						this.DeserializeTag( entry );				
						break;


					case "Closed" :
						closed = (bool)Utils.DeserializeProperty( entry, typeof(bool), closed );
						break;

					case "Settings" :
						settings = (PaneSettings)Utils.DeserializeProperty( entry, typeof(PaneSettings), settings );
						break;

					case "Maximized" :
						maximized = (bool)Utils.DeserializeProperty( entry, typeof(bool), maximized );
						break;

					case "Minimized" :
						minimized = (bool)Utils.DeserializeProperty( entry, typeof(bool), minimized );
						break;

					case "MaximumSize" :
						maximumSize = (Size)Utils.DeserializeProperty( entry, typeof(Size), maximumSize );
						break;

					case "MinimumSize" :
						minimumSize = (Size)Utils.DeserializeProperty( entry, typeof(Size), minimumSize );
						break;


					case "Text" :
						text = (string)Utils.DeserializeProperty( entry, typeof(String), text );
						break;

					case "TextTab" :
						textTab = (string)Utils.DeserializeProperty( entry, typeof(String), textTab );
						break;


					case "ToolTipCaption" :
						toolTipCaption = (string)Utils.DeserializeProperty( entry, typeof(String), toolTipCaption );
						break;

					case "ToolTipTab" :
						toolTipTab = (string)Utils.DeserializeProperty( entry, typeof(String), toolTipTab );
						break;


					case "Id" :
						// The stream's id replaces the one generated below, which keeps the parent
						// id links in other panes valid. This constructor never calls
						// Guid.NewGuid, so when no Id entry is present the id stays Guid.Empty.
						m_internalId = (Guid)Utils.DeserializeProperty( entry, typeof(Guid), m_internalId );
						break;


					case "FloatingParentId" :
						floatingParentId = (Guid)Utils.DeserializeProperty( entry, typeof(Guid), floatingParentId );
						break;

					case "DockedParentId" :
						dockedParentId = (Guid)Utils.DeserializeProperty( entry, typeof(Guid), dockedParentId );
						break;

					case "Size" :
						// The stored size goes straight into the field without ProcessPaneSize, so
						// no clamping or layout happens during deserialization.
						specifiedSize = (Size)Utils.DeserializeProperty( entry, typeof(Size), specifiedSize );
						break;


					case "FloatingSize" :
						floatingSize = (Size)Utils.DeserializeProperty( entry, typeof(Size), floatingSize );
						break;

					case "DockedSize" :
						dockedSize = (Size)Utils.DeserializeProperty( entry, typeof(Size), dockedSize );
						break;


					case "Key" :
						this.Key = (string)Utils.DeserializeProperty( entry, typeof(string), this.Key );
						break;


					default:
						// do nothing
						break;
				}
			}
		}



		#endregion Constructor

		#region Abstract Members

		/// <summary>
		/// Indicates whether the pane is active.
		/// </summary>
		[Browsable(false)]
		public abstract bool IsActive
		{
			get;
		}

		/// <summary>
		/// Indicates whether the pane is visible.
		/// </summary>
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		[Browsable(false)]
		public abstract bool IsVisible
		{
			get;
		}

		/// <summary>
		/// Activates the pane.
		/// </summary>
		/// <returns>True if the pane was activated.</returns>
		public abstract bool Activate();

		#endregion Abstract Members

		#region Infrastructure

		/// <summary>
		/// Gets the associated UltraDockManager.
		/// </summary>
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		[Browsable(false)]
		public UltraDockManager Manager 
		{
			get { return manager; }
		}

		/// <summary>
		/// Returns the internal id of the pane.
		/// </summary>
		protected internal Guid InternalId
		{
			get
			{
				return m_internalId;
			}
		}

		internal string	InternalIdString
		{
			get
			{
				if (null == internalIdString )
				{
					internalIdString = m_internalId.ToString();
				}

				return internalIdString;
			}
		}

		internal int ParentDockedIndex
		{
			get
			{
				return dockedIndex;
			}
		}

		internal int ParentFloatingIndex
		{
			get
			{
				return floatingIndex;
			}
		}

		internal Guid ParentDockedId
		{
			get
			{
				if ( null == dockedParentPane )
				{
					return dockedParentId;
				}
				else
				{
					return dockedParentPane.InternalId;
				}
			}
		}

		internal Guid ParentFloatingId
		{
			get
			{
				if ( null == floatingParentPane )
				{
					return floatingParentId;
				}
				else
				{
					return floatingParentPane.InternalId;
				}
			}
		}

		/// <summary>
		/// The pane reference and the id are kept in step; passing null clears both, so
		/// ParentFloatingId then reports Guid.Empty.
		/// </summary>
		internal void SetFloatingParent( DockableGroupPane floatingParentPane )
		{
			this.floatingParentPane = floatingParentPane;
			if (null == floatingParentPane)
			{
				floatingParentId = Guid.Empty;
			}
			else
			{
				floatingParentId = floatingParentPane.InternalId;
			}
		}
		internal void SetDockedParent( DockableGroupPane dockedParentPane )
		{
			this.dockedParentPane = dockedParentPane;
			if (null == dockedParentPane)
			{
				dockedParentId = Guid.Empty;
			}
			else
			{
				dockedParentId = dockedParentPane.InternalId;
			}
		}

		internal bool HasParent
		{
			get
			{
				return (null != this.Parent);
			}
		}

		/// <summary>
		/// Indicates whether the pane is displayed as an unpinned (auto-hide) pane.
		/// </summary>
		protected internal virtual bool IsUnpinned
		{
			get
			{
				return false;
			}
		}

		/// <summary>
		/// Returns the resolved group settings of the parent pane or null if there is no parent.
		/// </summary>
		protected internal virtual GroupSettingsResolved ParentGroupSettingsResolved
		{
			get
			{
				if ( null != this.Parent )
					return this.Parent.GroupSettingsResolved;

				return null;
			}
		}


		#endregion Infrastructure

		#region Public Properties

		#region Closed

		/// <summary>
		/// Gets or sets a value indicating whether the pane is closed.
		/// </summary>
		[ DefaultValue( false )
		, DescriptionLocalized("LD_DockablePaneBase_P_Closed")
		, CategoryLocalized("LC_Appearance")
		, RefreshProperties(RefreshProperties.Repaint)
		]
		public virtual bool Closed 
		{
			get { return closed; }

			set
			{
				if ( closed == value ) { return; }

				closed = value;

				// Only closing hides the controls; reopening relies on the change notification.
				if ( closed )
				{
					HideControls();
				}

				PropertyChanged( PropertyIds.Closed );
			}
		}


		#endregion Closed

		#region Settings

		/// <summary>
		/// An instance of the <see cref="PaneSettings"/> class that contains
		/// settings that control the appearance of the pane.
		/// </summary>
		/// <remarks>
		/// <para class="body">
		/// The <see cref="Settings"/> property contains an instance
		/// of the <see cref="PaneSettings"/> class which allows
		/// you to set the appearance
		/// for the specific pane to which the settings object belongs.
		/// </para>
		/// </remarks>
		[ CategoryLocalized("LC_Appearance")
		, DescriptionLocalized("LD_DockablePaneBase_P_Settings")
		, DesignerSerializationVisibility( DesignerSerializationVisibility.Content )
		]
		public PaneSettings Settings
		{
			get
			{
				if ( null == settings )
				{
					settings = new PaneSettings();

					if ( null != this.Manager )
					{
						this.settings.SetDockManager( this.Manager );
						this.settings.SubObjectPropChanged += this.SubObjectPropChangeHandler;
					}
				}
				return settings;
			}
		}

		/// <summary>
		/// Returns true if there are non-default property settings for the 
		/// associated <see cref="Settings"/> object.
		/// </summary>
		[ EditorBrowsable( EditorBrowsableState.Advanced )]
		[Browsable( false )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		public bool HasSettings
		{
			get
			{
				return (null != settings);
			}
		}

		/// <summary>
		/// Indicates whether any of the properties have been set to non-default values.
		/// </summary>		
		/// <returns>True if any property is non-default</returns>
		protected bool ShouldSerializeSettings()
		{
			return null != this.settings
				&& this.settings.ShouldSerialize();
		}

		/// <summary>
		/// Resets all properties to their default values.
		/// </summary>
		[ EditorBrowsable( EditorBrowsableState.Advanced )]
		public void ResetSettings()
		{
			if ( null != this.settings )
			{
				this.settings.Reset();
			}
		}

		/// <summary>
		/// Returns the owner-resolved <see cref="PaneSettingsResolved"/> settings
		/// object which can contain property values from the
		/// <see cref="UltraDockManager.DefaultPaneSettings"/>
		/// and/or <see cref="DockableGroupPane.Settings"/>.
		/// </summary>
		/// <remarks>
		/// <para class="body">
		/// This property is typically used to retrieve owner-resolved (overriden)
		/// property values.
		/// <p></p>
		/// <see cref="PaneSettingsResolved"/> properties can be resolved by the owners in the following
		/// order:
		/// </para>
		/// <para>
		/// <list type="decimal">
		/// <item>Value found in the <see cref="PaneSettings"/> object</item>
		/// <item>Value found in the <see cref="DockableGroupPane.Settings"/> object</item>
		/// <item>Value found in the <see cref="UltraDockManager.DefaultPaneSettings"/> object</item>
		/// </list>
		/// </para>
		/// </remarks>
		[Browsable( false )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		public PaneSettingsResolved SettingsResolved
		{
			get
			{
				if ( null == this.settingsResolved )
				{
					this.settingsResolved = new PaneSettingsResolved( this );
				}

				return this.settingsResolved;
			}
		}


		#endregion Settings

		#region DockAreaPane

		/// <summary>
		/// The pane in which the pane is docked.
		/// </summary>
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		[Browsable(false)]
		public DockAreaPane DockAreaPane
		{
			get
			{
				DockAreaPane dockAreaPane = this as DockAreaPane;
				if (dockAreaPane != null)
					return dockAreaPane;

				if (null != Parent)
					return Parent.DockAreaPane;

				return null;
			}
		}

		#endregion DockAreaPane

		#region Index

		/// <summary>
		/// The index of the pane in the parent's <see cref="DockablePanesCollection"/>.
		/// </summary>
		/// <remarks>
		/// <para class="body">
		/// Returns the index of the pane in the Parent's <see cref="DockablePanesCollection"/>
		/// or -1 if the pane is not contained in a parent's collection.
		/// </para>
		/// </remarks>
		[Browsable(false)]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		public int Index
		{
			get
			{
				DockableGroupPane parent = this.Parent;
				// The Contains check makes a pane whose collection link points to a group that
				// does not hold it report -1.
				if ( null != parent && parent.Panes.Contains( this ) )
					return parent.Panes.IndexOf( this );
				else
					return -1;
			}
		}

		#endregion Index

		#region Parent

		/// <summary>
		/// The parent pane in which this pane is docked.
		/// </summary>
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		[Browsable( false )]
		public DockableGroupPane Parent
		{
			get
			{
				DockablePanesCollection paneCollection =
					this.PrimaryCollection as DockablePanesCollection;

				if ( null != paneCollection )
					return paneCollection.Group;

				return null;
			}
		}
		#endregion
		
		#region Element

		/// <summary>
		/// Returns the <see cref="UIElement"/> associated with this object.
		/// </summary>
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		[Browsable(false)]
		public PaneUIElement Element
		{
			get
			{
				if ( null == this.Manager )
					return null;

				return Manager.GetPaneUIElement( this, false );
			}
		}
		#endregion Element

		#region IsSelectedTab

		/// <summary>
		/// Indicates whether the pane is the selected tab pane in the parent. If the
		/// pane is the currently selected tab pane and the property is
		/// set to false, another tab pane is selected.
		/// </summary>		
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		[Browsable( false )]
		public bool IsSelectedTab
		{
			get { return (null != Parent && Parent.SelectedTabPane == this) ; }
			set
			{
				// Tab selection changes on unpinned panes are silently ignored.
				if (IsUnpinned)
				{
					return;
				}

				DockableGroupPane parent = Parent;
				if (null == parent)
					throw new NotSupportedException( ResourceStringLookup.GetString("LE_V2_Exception_8") );

				if (value)
				{
					parent.SelectedTabPane = this;
					return;
				}

				if (this != parent.SelectedTabPane)
					return;

				// If we are clearing out the selected tab pane. 
				if ( this != parent.FirstVisiblePane )
				{
					parent.SelectedTabPane = parent.FirstVisiblePane;
					return;

				}

				parent.SelectedTabPane = parent.GetNextVisiblePane( this );
			}
		}
		#endregion IsSelectedTab

		#region MinimumSize

		/// <summary>
		/// The minimum size to which the pane can be resized. (caption height excluded)
		/// </summary>
		/// <remarks>
		/// <para class="body">
		/// The <see cref="MinimumSize"/> specifies the minimum size of the 
		/// associated pane. A value of -1 for height or width indicates that no
		/// minimum has been specified. The minimum value allowed for the <see cref="MinimumSize"/>
		/// property is (-1,-1).
		/// </para>
		/// </remarks>
		[ DescriptionLocalized("LD_DockablePaneBase_P_MinimumSize")
		, CategoryLocalized("LC_Appearance")
		]
		public Size MinimumSize 
		{
			get { return minimumSize; }

			set 
			{
				if ( minimumSize == value ) { return; }

				if ( ( value.Width < MinimumBoundSize.Width ) || (value.Height < MinimumBoundSize.Height ) )
				{
					throw new ArgumentOutOfRangeException( String.Format( ResourceStringLookup.GetString("LE_V2_Exception_9"), MinimumBoundSize) );
				}

				minimumSize = value;
				PropertyChanged( PropertyIds.MinimumSize );
			}
		}

		/// <summary>
		/// Indicates whether the minimum size has been set to a non-default value.
		/// </summary>
		/// <returns>True if the minimum size is non-default</returns>
		protected bool ShouldSerializeMinimumSize()
		{
			return this.minimumSize != MinimumBoundSize;
		}

		/// <summary>
		/// Resets the minimum size to its default value, (-1, -1).
		/// </summary>
		[ EditorBrowsable( EditorBrowsableState.Advanced ) ]
		public void ResetMinimumSize()
		{
			this.MinimumSize = MinimumBoundSize;
		}

		#endregion MinimumSize

		#region MaximumSize

		/// <summary>
		/// The maximum size to which the pane can be resized.
		/// </summary>
		/// <remarks>
		/// <para class="body">
		/// The <see cref="MaximumSize"/> specifies the maximum size of the 
		/// associated pane. A value of -1 for height or width indicates that no
		/// maximum has been specified. The minimum value allowed for the <see cref="MaximumSize"/>
		/// property is (-1,-1).
		/// </para>
		/// </remarks>
		[ CategoryLocalized("LC_Appearance")
		, DescriptionLocalized("LD_DockablePaneBase_P_MaximumSize")
		]
		public Size MaximumSize 
		{
			get { return maximumSize; }

			set 
			{
				if ( maximumSize == value ) { return; }

				if ( ( value.Width < MinimumBoundSize.Width ) || (value.Height < MinimumBoundSize.Height ) )
				{
					throw new ArgumentOutOfRangeException( String.Format( ResourceStringLookup.GetString("LE_V2_Exception_10"), MinimumBoundSize) );
				}

				maximumSize = value;
				PropertyChanged( PropertyIds.MaximumSize );
			}
		}
		
		/// <summary>
		/// Indicates whether the maximum size has been set to a non-default value.
		/// </summary>
		/// <returns>True if the maximum size is non-default</returns>
		protected bool ShouldSerializeMaximumSize()
		{
			return this.maximumSize != MinimumBoundSize;
		}

		/// <summary>
		/// Resets the maximum size to its default value, (-1, -1).
		/// </summary>
		[ EditorBrowsable( EditorBrowsableState.Advanced ) ]
		public void ResetMaximumSize()
		{
			this.MaximumSize = MinimumBoundSize;
		}
		#endregion MaximumSize

		#region MinimumSizeResolved

		/// <summary>
		/// Returns the minimum size that the pane will be displayed at. This
		/// value is used to specify the minimum size that the actual control
		/// will be resized to. This member provides information that is for
		/// owner control use. Users should not have to access this member directly.
		/// </summary>
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		[Browsable( false )]
		public	virtual Size	MinimumSizeResolved
		{
			get
			{
				Size	minimum = this.ActualMinimumSize;

				// The caption adds to the minimum only when ShowCaption resolves exactly to True;
				// Default is treated like False here.
				if ( Infragistics.Win.DefaultableBoolean.True != SettingsResolved.ShowCaption )
				{
					return minimum;
				}

				if ( this.PaneStyle == ChildPaneStyle.SlidingGroup )
				{
					Size	slidingImageSize = this.Metrics.SlidingGroupSize;
					// The minimum grows only along the axis the caption or button takes up.
					// Example: with a horizontal caption of height 22 and a minimum of (-1, -1),
					// the result is (-1, 22).
					if ( this.HasVerticalSlidingGroupButton )
					{
						if ( minimum.Width < slidingImageSize.Width )
							minimum.Width = slidingImageSize.Width;
					}
					else
					{
						if ( minimum.Height < slidingImageSize.Height )
							minimum.Height = slidingImageSize.Height;
					}
				}
				else
				{
					Size	captionSizeMetrics = this.Metrics.CaptionSize;
					if ( this.HasVerticalCaption )
					{
						if ( minimum.Width < captionSizeMetrics.Width )
							minimum.Width = captionSizeMetrics.Width;
					}
					else
					{
						if ( minimum.Height < captionSizeMetrics.Height )
							minimum.Height = captionSizeMetrics.Height;
					}
				}

				return minimum;
			}
		}

		#endregion MinimumSizeResolved

		#region MaximumSizeResolved

		/// <summary>
		/// Returns the maximum size that the pane will be displayed at. This 
		/// value is used to specify the maximum size that the actual control
		/// will be resized to. This member provides information that is for
		/// owner control use. Users should not have to access this member directly.
		/// </summary>
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		[Browsable( false )]
		public	virtual Size	MaximumSizeResolved
		{
			get
			{
				return this.ActualMaximumSize;
			}
		}

		#endregion MaximumSizeResolved

		#region ActualMinimumSize

		/// <summary>
		/// Returns the 'actual' MinimumSize value.
		/// </summary>
		protected internal virtual Size ActualMinimumSize
		{
			get
			{
				return this.MinimumSize;
			}
		}

		#endregion //ActualMinimumSize

		#region ActualMaximumSize

		/// <summary>
		/// Returns the 'actual' MaximumSize value.
		/// </summary>
		protected internal virtual Size ActualMaximumSize
		{
			get
			{
				return this.MaximumSize;
			}
		}

		#endregion //ActualMaximumSize

		#region Text

		/// <summary>
		/// Holds the text displayed in the caption area of a <see cref="DockableControlPane"/>.
		/// </summary>
		[DescriptionLocalized("LD_DockablePaneBase_P_Text")]
		[Localizable( true )]
		[CategoryLocalized("LC_Appearance")]
		[DefaultValue( "" )]
		public string Text
		{
			get { return text; }

			set
			{
				if ( text == value ) { return; }

				// The tab shows TextTabResolved, so a change to Text reaches the tab only while
				// TextTab is null.
				text = value;

				// Should update the tab.
				//
				Tab.Text = TextTabResolved;

				PropertyChanged( PropertyIds.Text );
			}
		}
		#endregion Text

		#region TextTab

		/// <summary>
		/// Text that is displayed on the tab allowing the pane to be activated.
		/// </summary>		
		[DescriptionLocalized("LD_DockablePaneBase_P_TextTab")]
		[CategoryLocalized("LC_Appearance")]
		[DefaultValue( (string)null )]
		[Localizable( true )]
		public string TextTab 
		{
			get { return textTab; }

			set 
			{
				if ( textTab == value ) { return; }

				textTab = value; 

				// Should update the tab.
				//
				Tab.Text = value;

				PropertyChanged( PropertyIds.TextTab );
			}
		}
		#endregion TextTab

		#region TextTabResolved

		/// <summary>
		/// Text used for the pane's tab. Returns the value of the TextTab property
		/// or Text if TextTab is null.
		/// </summary>
		[Browsable( false )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		public string TextTabResolved
		{
			get
			{
				return null != TextTab ? TextTab : Text;
			}
		}
		#endregion TextTabResolved

		#region ToolTipTab
		
		/// <summary>
		/// Tooltip text that is displayed when hovering over the pane's tab.
		/// </summary>
		[DescriptionLocalized("LD_DockablePaneBase_P_ToolTipTab")]
		[CategoryLocalized("LC_Appearance")]
		[DefaultValue( (string)null )]
		[Localizable( true )]
		public string ToolTipTab 
		{
			get { return toolTipTab; }

			set 
			{ 
				if ( toolTipTab == value ) { return; }

				toolTipTab = value; 

				// Should update the tab.
				//
				Tab.ToolTip = value;

				PropertyChanged( PropertyIds.ToolTipTab );
			}
		}
		#endregion ToolTipTab
		
		#region ToolTipCaption

		/// <summary>
		/// Tooltip text for the pane's caption.
		/// </summary>
		[DescriptionLocalized("LD_DockablePaneBase_P_ToolTipCaption")]
		[Localizable( true )]
		[CategoryLocalized("LC_Appearance")]
		[DefaultValue( "" )]
		public string ToolTipCaption
		{
			get { return toolTipCaption; }

			set 
			{ 
				if ( toolTipCaption == value ) { return; }

				toolTipCaption = value;
				PropertyChanged( PropertyIds.ToolTipCaption );
			}
		}
		#endregion ToolTipCaption

		#region DockedState

		/// <summary>
		/// Specifies whether the pane is docked or floating.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		public DockedState DockedState
		{
			get
			{
				DockAreaPane dockAreaPane = DockAreaPane;

				// DockedState throws for a pane that is not under a dock area, and callers such as
				// Pin and IsButtonShown inherit that.
				if ( null ==  dockAreaPane)
					throw new NotSupportedException( ResourceStringLookup.GetString("LE_V2_Exception_11") );

				return (dockAreaPane.DockedLocation == DockedLocation.Floating) ?
					DockedState.Floating : DockedState.Docked;
			}
		}
		#endregion DockedState

		#region Maximized

		/// <summary>
		///  Gets or sets whether the associated pane is maximized relative to
		///  its parent.
		/// </summary>
		[ DefaultValue( false )
		, CategoryLocalized("LC_Appearance")
		, DescriptionLocalized("LD_DockablePaneBase_P_Maximized")
		]
		public bool Maximized 
		{
			get { return maximized; }

			set
			{
				if ( maximized == value ) { return; }

				maximized = value;
				PropertyChanged( PropertyIds.Maximized );
			}
		}
		#endregion Maximized

		#region MaximizedResolved

		/// <summary>
		/// Returns the 'actual' maximized state of the pane.
		/// </summary>
		[Browsable( false )]
		[ EditorBrowsable( EditorBrowsableState.Advanced )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		public bool MaximizedResolved 
		{
			get
			{
				switch(PaneStyle)
				{
					case ChildPaneStyle.TabGroup:
					case ChildPaneStyle.SlidingGroup:
						return false;
						
					default:
					{
						// A minimized pane never reports maximized, and tab or sliding group
						// children are never maximized or minimized.
						if (MinimizedResolved)
							return false;
                        
						return Maximized;
					}
				}
			}
		}
		#endregion MaximizedResolved

		#region Minimized

		/// <summary>
		/// Gets or sets whether the associated pane is minimized relative to
		/// its parent.
		/// </summary>
		[ DescriptionLocalized("LD_DockablePaneBase_P_Minimized")
		, CategoryLocalized("LC_Appearance")
		, DefaultValue( false )
		]
		public bool Minimized 
		{
			get { return minimized; }

			set
			{
				if ( minimized == value ) { return; }

				minimized = value;
				PropertyChanged( PropertyIds.Minimized );
			}
		}
		#endregion Minimized

		#region MinimizedResolved

		/// <summary>
		/// Returns the 'actual' minimized state of the pane. Some panes are not
		/// supported in minimized mode and will always return false regardless
		/// of the setting of the <see cref="Minimized"/> property.
		/// </summary>
		[ EditorBrowsable( EditorBrowsableState.Advanced )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		[Browsable( false )]
		public bool MinimizedResolved 
		{
			get
			{
				switch ( PaneStyle )
				{
					case ChildPaneStyle.TabGroup:
					case ChildPaneStyle.SlidingGroup:
						return false;
						
					default:
					{					
						DockableGroupPane parent = Parent;
						// Inside a parent the collapsed state comes from the parent, and the
						// Minimized property is used only for a pane without one.
						if ( null != parent )
							return parent.IsChildCollapsed( this );

						return Minimized;
					}
				}
			}
		}

		#endregion MinimizedResolved

		#region NestDepth

		/// <summary>
		/// Returns the number of ancestor panes of this pane.
		/// </summary>
		[Browsable(false)]
		public int NestDepth
		{
			get
			{
				// This counts ancestors recursively, so a pane directly in a root group has a
				// depth of 1.
				if ( null == this.Parent )
					return 0;

				return Parent.NestDepth + 1;
			}
		}

		#endregion NestingDepth

		#region ParentDocked

		/// <summary>
		/// The group pane at which this pane is docked.
		/// </summary>
		[Browsable(false)]
		public DockableGroupPane ParentDocked
		{
			get 
			{
				// The parent reference is resolved lazily from the stored id through the manager
				// and then cached. If the pane is not yet attached to a manager, this throws a
				// NullReferenceException.
				if ((null == dockedParentPane ) && (Guid.Empty != ParentDockedId))
				{
					KeyedSubObjectBase basePane = this.Manager.GetPaneFromInternalId(ParentDockedId);
					dockedParentPane = basePane as DockableGroupPane;
				}
				return dockedParentPane;
			}
		}

		#endregion ParentDocked

		#region ParentFloating

		/// <summary>
		/// The <see cref="DockableGroupPane"/> in which this pane is floating.
		/// </summary>
		[Browsable(false)]
		public DockableGroupPane ParentFloating
		{
			get 
			{
				// The same lazy lookup as for ParentDocked. If the id names a pane that is not a
				// group pane, the result is null and the lookup is repeated on every later call.
				if ( ( null == floatingParentPane)
					&& Guid.Empty != this.ParentFloatingId)
				{
					KeyedSubObjectBase basePane = this.Manager.GetPaneFromInternalId(ParentFloatingId);
					floatingParentPane = basePane as DockableGroupPane;
				}
				return floatingParentPane;
			}
		}
		#endregion ParentFloating

		#region IsInitialized

		/// <summary>
		/// Indicates whether the pane has been initialized.
		/// </summary>
		[ Browsable( false ) ]
		public bool IsInitialized
		{
			get
			{
				return this.isInitialized;
			}
		}

		internal void MarkInitialized()
		{
			this.isInitialized = true;
		}

		#endregion // IsInitialized
		
		#region NotVisibleHandlerResets

		/// <summary>
		/// Resets all properties to their default values.
		/// </summary>
		[ EditorBrowsable( EditorBrowsableState.Advanced ) ]
		public virtual void Reset()
		{
			ResetMaximumSize();
			ResetMinimumSize();
			ResetSettings();
			ResetTag();
			ResetKey();

			ResetSize();

			Closed		= false;
			Maximized	= false;
			Minimized	= false;

			Text		= string.Empty;
			TextTab		= null;

			ToolTipCaption	= string.Empty;
			ToolTipTab		= null;
		}

		#endregion NotVisibleHandlerResets

		#endregion Public Properties

		#region Public Methods

		#region ShouldSerialize

		/// <summary>
		/// Returns true if there are non-default property settings for the pane.
		/// </summary>
		/// <returns>True if <b>Any</b> property of the item is non-default.</returns>
		[ EditorBrowsable( EditorBrowsableState.Advanced )]
		public virtual bool ShouldSerialize()
		{
			// always serialize since this is a new object
			return true;
		}
		#endregion ShouldSerialize

		#region ISerializable - DockablePaneBase

		/// <summary>
		/// Serializes a pane.
		/// </summary>
		/// <param name="info">The object to populate with serialization data.</param>
		/// <param name="context">The destination context of the serialization.</param>
		/// <exception cref="ArgumentNullException">If info is a null reference</exception>		
		public virtual void GetObjectData( SerializationInfo info, StreamingContext context ) 
		{
            if ( null == info )
				throw new ArgumentNullException( ResourceStringLookup.GetString("LE_V2_Exception_12") );
		
			// The assembly name is fixed so the stream does not depend on which assembly version
			// wrote it.
			info.AssemblyName = "Infragistics.Win.UltraWinDock";

			if ( closed ) 
			{ 
				Utils.SerializeProperty( info, "Closed", closed ); 
			}

			if ( this.ShouldSerializeSettings() ) 
			{
				Utils.SerializeProperty( info, "Settings", settings );
			}

			if ( maximized ) 
			{ 
				Utils.SerializeProperty( info, "Maximized", maximized ); 
			}

			if ( minimized ) 
			{ 
				Utils.SerializeProperty( info, "Minimized", minimized ); 
			}

			if ( this.ShouldSerializeMaximumSize() )			
			{
				Utils.SerializeProperty( info, "MaximumSize", maximumSize );
			}

			if ( this.ShouldSerializeMinimumSize() )			
			{ 
				Utils.SerializeProperty( info, "MinimumSize", minimumSize ); 
			}

			// TextTab and ToolTipTab default to null, and string.Empty.Equals(null) is false, so a
			// null value is still written, and null is what the deserializing constructor reads
			// back.
			if ( !(string.Empty).Equals( Text) )				
			{ 
				Utils.SerializeProperty( info, "Text", Text ); 
			}

			if ( !(string.Empty).Equals(TextTab) )				
			{ 
				Utils.SerializeProperty( info, "TextTab", TextTab ); 
			}

			if ( !(string.Empty).Equals( ToolTipCaption ) )		
			{ 
				Utils.SerializeProperty( info, "ToolTipCaption", ToolTipCaption ); 
			}

			if ( !(string.Empty).Equals( ToolTipTab )	)		
			{ 
				Utils.SerializeProperty( info, "ToolTipTab", toolTipTab ); 
			}

			// The tag is written between the strings and the size. Entries are matched by name on
			// load, so their order does not matter for reading.
			this.SerializeTag( info );

			if ( this.ShouldSerializeSize() ) 
			{ 
				Utils.SerializeProperty( info, "Size", specifiedSize ); 
			}

			// Id and both parent ids are always written, even when they are empty, so that the
			// parent links can be resolved by id after loading.
			Utils.SerializeProperty( info, "Id", m_internalId );
			// The parent id getters prefer the live parent pane's id over the stored one, so the
			// id written is the current link.
			Utils.SerializeProperty( info, "DockedParentId", ParentDockedId );
			Utils.SerializeProperty( info, "FloatingParentId", ParentFloatingId );				

			// The floating and docked sizes are written only once they have been recorded;
			// Size.Empty means that no size has been remembered for that state yet.
			if (false == FloatingSize.IsEmpty)
			{
				Utils.SerializeProperty(info, "FloatingSize", FloatingSize );
			}

			if (false == DockedSize.IsEmpty)
			{
				Utils.SerializeProperty(info, "DockedSize", DockedSize );
			}

			if ( this.ShouldSerializeKey() )
				Utils.SerializeProperty( info, "Key", this.Key );
		}
		#endregion ISerializable

		#region Close

		/// <summary>
		/// Closes the pane.
		/// </summary>
		public void Close()
		{
			Close( false );
		}

		/// <summary>
		/// Closes the pane.
		/// </summary>
		public virtual void Close( bool closeChildPane )
		{
			// Always close the current pane. This overriden version is used by control
			// pane when closing child panes.
			//
			this.Closed = true;
		}
		#endregion Close

		#region Show

		/// <summary>
		/// Shows the pane.
		/// </summary>
		public virtual void Show()
		{
			// Can not show unpinned panes.
			//
			if (IsUnpinned)
			{
				return;
			}

			// Need to first show parent of this pane as the pane itself
			// may have been considered visible but since its parent was closed,
			// the pane would have wound up closed as well.
			//
			this.Closed = false;
			// The parent is opened too, because a closed ancestor keeps this pane hidden. The
			// recursion walks up to the root.
			DockablePaneBase parent = this.Parent;

			if ( null != parent )
				parent.Show();
		}

		#endregion Show

		#region Dock/Float Methods

		#region ToggleDockState
		
		/// <summary>
		/// If the DockedState is Docked, it will Float, if the DockedState is Floating, it will Dock.
		/// </summary>
		public void ToggleDockState()
		{
			CancelablePaneEventArgs e;

			if ( null != this.Manager )
			{
				e = new CancelablePaneEventArgs(this);

				this.Manager.RaiseDockManagerEvent( DockManagerEventIds.BeforeToggleDockState, e );
				if (e.Cancel)
				{
					return;
				}
			}

			// Layout is suspended across the dock or float, so the intermediate size changes are
			// only recorded and not applied; the Before event fires earlier so that a cancellation
			// happens before anything changes.
			if ( null != this.Manager )
				this.Manager.SuspendLayout();

			// Decide which method to call, Dock or Float, based on this.DockState
			switch ( this.DockedState )
			{
				case Infragistics.Win.UltraWinDock.DockedState.Floating:
                    // Only control panes take the size they remembered for the target state, and
                    // an empty remembered size leaves the current specified size unchanged.
                    if (this is DockableControlPane)
                    {
                        if (false == DockedSize.IsEmpty)
                        {
                            specifiedSize = DockedSize;
                        }
                    }
                    this.Dock( true );
					break;
				case Infragistics.Win.UltraWinDock.DockedState.Docked:
                    if (this is DockableControlPane)
                    {
                        if (false == FloatingSize.IsEmpty)
                        {
                            specifiedSize = FloatingSize;
                        }
                    }
					this.Float( true );
					break;
			}

			if ( null != this.Manager )
				this.Manager.ResumeLayout();

			// Activate pane
			this.Activate();

			if ( null != this.Manager )
			{
				PaneEventArgs pea = new PaneEventArgs(this);
				this.Manager.RaiseDockManagerEvent( DockManagerEventIds.AfterToggleDockState, pea );
			}

		}
		#endregion ToggleDockState

		#region Dock

		/// <summary>
		/// Docks the pane on the specified side.
		/// </summary>
		/// <param name="side">Side of the manager to dock the pane into</param>
		/// <returns>The instance of <see cref="DockAreaPane"/> at which the
		/// pane was docked.</returns>
		/// <exception cref="ArgumentNullException">If Manager is Null.</exception>
		/// <remarks>
		/// <para class="body">
		/// This method is the equivalent of dragging a pane from
		/// its floating position over to the dock target arrows and
		/// dropping the pane on to one of the sides.
		/// </para>
		/// </remarks>
		public DockAreaPane Dock( DockedSide side )
		{
			if ( null == Manager )
				throw new ArgumentNullException( ResourceStringLookup.GetString("LE_V2_Exception_13") );

			return Manager.DockPaneToArea( this, false, side, DisplaySize );
		}
		#endregion Dock

		#region Dock( Overload 2 )

		/// <summary>
		/// Equivalent to dragging a pane from its floating position over to dock target
		/// arrows and dropping the pane on one of the sides ( UI operation ).
		/// </summary>
		/// <param name="maintainPreviousState">Maintain prevous state that came before
		/// the target state if any. </param>
		/// <remarks>
		/// <para class="body">
		/// This method is the equivalent of dragging a pane from
		/// its floating position over to the dock target arrows and
		/// dropping the pane on to one of the sides.
		/// </para>
		/// </remarks>
		/// <exception cref="ArgumentNullException">If Manager is Null.</exception>
		public void Dock( bool maintainPreviousState )
		{
			if ( null == Manager )
				throw new ArgumentNullException( ResourceStringLookup.GetString("LE_V2_Exception_13") );

			UltraDockManager manager = this.Manager;
			DockableControlPane activePane = manager.ActivePane;
			DockedSide dockedSide = DockedSide.Right;
			// When the pane is docked it goes back to the side of its current dock area; a
			// floating pane or one without a dock area docks on the right.
			if ( ( null != this.DockAreaPane ) && ( this.DockAreaPane.DockedState != DockedState.Floating ) )
				dockedSide = Infragistics.Win.UltraWinDock.DockAreaPane.ToDockedSide( this.DockAreaPane.DockedLocation );

			Manager.DockPaneToArea( this, maintainPreviousState, dockedSide, this.DisplaySize );

			// If the active pane was a tabbed group, it would get deactivated when
			// we dock the control pane and put it in the tab group. What we should
			// do is re-activate the activated pane.
			//
			if ( null != activePane && manager.ControlPanes.Contains( activePane ) )
				activePane.Activate( );
		}
		#endregion Dock( Overload 2 )

		#region Float

		/// <summary>
		/// Equivalent to dragging a pane from it's docked position to a floating
		/// position.
		/// </summary>		
		/// <exception cref="ArgumentNullException">If Manager is Null.</exception>
		public void Float()
		{
			Float( false );
		}
		#endregion Float


		#region Float( Overload 2)

		/// <summary>
		/// Equivalent to dragging a pane from it's docked position to a floating
		/// position.
		/// </summary>
		/// <param name="maintainPreviousState">Maintain prevous state that came before
		/// the target state if any.</param>
		/// <exception cref="ArgumentNullException">If Manager is Null.</exception>
		public void Float( bool maintainPreviousState )
		{
			Float( maintainPreviousState, Infragistics.Win.UltraWinDock.DockAreaPane.DefaultFloatingLocation );
		}


		/// <summary>
		/// Equivalent to dragging a pane from it's docked position to a floating
		/// position.
		/// </summary>
		/// <param name="maintainPreviousState">Maintain prevous state that came before
		/// the target state if any.</param>
		/// <param name="point"><see cref="System.Drawing.Point"/> used as the location
		/// of the floating window.</param>
		/// <exception cref="ArgumentNullException">If Manager is Null.</exception>		
		public void Float( bool maintainPreviousState, Point point )
		{
			// The floating window's bounds use the current display size at the given location.
			Float( maintainPreviousState, new Rectangle( point, this.DisplaySize ) );
		}


		/// <summary>
		/// Equivalent to dragging a pane from it's docked position to a floating
		/// position.
		/// </summary>
		/// <param name="maintainPreviousState">Maintain prevous state that came before
		/// the target state if any.</param>
		/// <param name="rect"><see cref="System.Drawing.Rectangle"/> used as the bounds
		/// of the floating window.</param>
		/// <exception cref="ArgumentNullException">If Manager is Null.</exception>
		public void Float( bool maintainPreviousState, Rectangle rect )
		{
			if ( null == Manager )
				throw new ArgumentNullException( ResourceStringLookup.GetString("LE_V2_Exception_14") );

			UltraDockManager manager = this.Manager;
			DockableControlPane activePane = manager.ActivePane;
			Manager.FloatPane( this, maintainPreviousState, rect );

			// If the active pane was a tabbed group, it would get deactivated when
			// we dock the control pane and put it in the tab group. What we should
			// do is re-activate the activated pane.
			//
			if ( null != activePane && manager.ControlPanes.Contains( activePane ) )
				activePane.Activate( );
		}
		#endregion Float( Overload 2 )

		#endregion Dock/Float Methods

		#region Pin

		/// <summary>
		/// Pins the pane.
		/// This method throws an NotSupportedException when the
		/// pane's DockedState is Floating.
		/// </summary>
		public virtual void Pin()
		{
			if ( this.DockedState == DockedState.Floating )
			{
				throw new NotSupportedException( ResourceStringLookup.GetString("LE_V2_Exception_15") );
			}
		}
		#endregion Pin
		
		#region Unpin

		/// <summary>
		/// Unpins the pane.
		/// This method throws an NotSupportedException when the
		/// pane's DockedState is Floating.
		/// </summary>
		public virtual void Unpin()
		{
			if ( this.DockedState == DockedState.Floating )
			{
				throw new NotSupportedException( ResourceStringLookup.GetString("LE_V2_Exception_15") );
			}
		}
		#endregion Unpin

		#region Reposition

		/// <summary>
		/// Re-positions the pane within another group.
		/// </summary>
		/// <param name="newGroup">The destination group.</param>
		[ EditorBrowsable( EditorBrowsableState.Never )]
		[Obsolete( "When option explicit is off, using this method causes an overload resolution failure in VB.Net. This method has been replaced by the RepositionToGroup method. This method will be removed in a future version of the control. The new method is 'RepositionToGroup( DockableGroupPane )'.", false )]
		public void Reposition( DockableGroupPane newGroup )
		{
			// This overload dereferences newGroup without a null check, so a null group throws a
			// NullReferenceException instead of an ArgumentNullException.
			RepositionToGroup( newGroup, newGroup.Panes.Count );
		}

		/// <summary>
		/// Re-positions the pane within another group.
		/// </summary>
		/// <param name="newGroup">The destination group.</param>
		/// <param name="newIndex"></param>
		[ EditorBrowsable( EditorBrowsableState.Never )]
		[Obsolete( "When option explicit is off, using this method causes an overload resolution failure in VB.Net. This method has been replaced by the RepositionToGroup method. This method will be removed in a future version of the control. The new method is 'RepositionToGroup( DockableGroupPane, Integer )'.", false )]
		public void Reposition( DockableGroupPane newGroup, 
			int newIndex )
		{
			RepositionToGroup( newGroup, newIndex );
		}

		/// <summary>
		/// Re-positions the pane to another position relative to another pane. The
		/// relative position can be first, last (equivalient to top and bottom of
		/// the owner group), next or previous (equivalent to right and left of the
		/// owner group).
		/// </summary>
		/// <param name="relativePane">Pane that this pane will be positioned relative to.</param>
		/// <param name="relationship">The position relative to the pane</param>
		[ EditorBrowsable( EditorBrowsableState.Never )]
		[Obsolete( "When option explicit is off, using this method causes an overload resolution failure in VB.Net. This method has been replaced by the RepositionToPane method. This method will be removed in a future version of the control. The new method is 'RepositionToPane( DockablePaneBase, PanePosition )'.", false )]
		public void Reposition( DockablePaneBase relativePane, 
			PanePosition relationship )
		{
			RepositionToPane( relativePane, relationship );
		}


		/// <summary>
		/// Re-positions the pane to the last position within the specified group.
		/// </summary>
		/// <param name="newGroup">The destination group.</param>
		public void RepositionToGroup( DockableGroupPane newGroup )
		{
			if ( null == newGroup )
				throw new ArgumentNullException( ResourceStringLookup.GetString("LE_V2_Exception_58") );

			RepositionToGroup( newGroup, newGroup.Panes.Count );
		}

		/// <summary>
		/// Re-positions the pane within another group.
		/// </summary>
		/// <param name="newGroup">The destination group.</param>
		/// <param name="newIndex"></param>
		public void RepositionToGroup( DockableGroupPane newGroup,
						int newIndex )
		{
			// A dock area pane is a root and cannot be moved into a group.
			if ( this is DockAreaPane )
				throw new NotSupportedException( ResourceStringLookup.GetString("LE_V2_Exception_59") );

			if ( null == newGroup )
				throw new ArgumentNullException( ResourceStringLookup.GetString("LE_V2_Exception_58") );

			if ( ! CanJoinGroup( newGroup ) ) 
				throw new NotSupportedException( ResourceStringLookup.GetString("LE_V2_Exception_60") );
			
			// Manager is not checked, so this throws a NullReferenceException for a pane without a
			// manager.
			this.Manager.MovePaneToGroup( this, newGroup, newIndex, false );				
		}

		/// <summary>
		/// Re-positions the pane to another position relative to another pane. The
		/// relative position can be first, last (equivalient to top and bottom of
		/// the owner group), next or previous (equivalent to right and left of the
		/// owner group).
		/// </summary>
		/// <param name="relativePane">Pane that this pane will be positioned relative to.</param>
		/// <param name="relationship">The position relative to the pane</param>
		public void RepositionToPane( DockablePaneBase relativePane, 
			PanePosition relationship )
		{
			if ( null == relativePane )
				throw new ArgumentNullException( ResourceStringLookup.GetString("LE_V2_Exception_61") );
			
			// Within is handled by moving the pane into the relative group, and the method
			// returns once that move is done.
			if ( PanePosition.Within == relationship ) 
			{
				if ( !( relativePane is DockableGroupPane ) ) 
				{
                    throw new NotSupportedException(ResourceStringLookup.GetString("LE_V2_Exception_62"));	
				}

				RepositionToGroup( (DockableGroupPane)relativePane );
				return;
			}
			else
			{
				// Only Within may target a dock area pane; a dock area pane cannot itself be
				// placed relative to another pane.
				if ( relativePane is DockAreaPane || this is DockAreaPane )
					throw new NotSupportedException( ResourceStringLookup.GetString("LE_V2_Exception_63") );
			}


			DockableGroupPane parent =  relativePane.Parent;
			
			if (null == parent)
				throw new NotSupportedException( ResourceStringLookup.GetString("LE_V2_Exception_64") );

			switch(relationship)
			{
				case PanePosition.First:
					RepositionToGroup( parent, 0 );
					break;
				case PanePosition.Last:
					RepositionToGroup( parent );
					break;
				case PanePosition.Next:
				case PanePosition.Previous:
				{					
					// The index is taken before the move. Next inserts after the relative pane,
					// and Previous takes its current slot so that it shifts right.
					int index = parent.Panes.IndexOf( relativePane );

					if (PanePosition.Next == relationship)
						index += 1;

					RepositionToGroup( parent, index );

					break;
				}

				default:
					break;
			}
		}
		#endregion Reposition

		#endregion Public Methods

		#region Protected Methods

		#region InitializeFrom

		/// <summary>
		/// Initializes all the properties of this pane to that of source.
		/// </summary>
		/// <param name="source">Source whose settings are copied</param>
		/// <param name="categories"> Specifies a bitwise combination of the property
		/// categories to return. To specify multiple enumeration members,
		/// combine the members using the OR ( | ) operator.</param>
		protected internal virtual void InitializeFrom( DockablePaneBase source, PropertyCategories categories )
		{
			// Check if method has been called with PropertyCategories.None, and do nothing if this is the case.
			if ( 0 == (int)( categories ) )
				return;

			// Check if this function call is supposed to copy Settings.
			if ( 0 != ( PropertyCategories.Settings & categories ) )
			{
				// First check to see whether the source has custom settings ( otherwise, no need to copy )
				if ( source.HasSettings && source.ShouldSerializeSettings() )
				{
					// Settings are copied only when the source has non-default ones; otherwise the
					// target's own custom settings are reset, so both end up at defaults.
					this.Settings.InitializeFrom( source.Settings );
				}
				else if ( this.ShouldSerializeSettings() ) // Need to reset on the off chance that the target does have some custom settings, but not the source.
				{
					this.settings.Reset();
				}
			}

			// Check if this function call is supposed to copy General Properties
			if ( 0 != ( PropertyCategories.General & categories ) )
			{
				// Fields are copied directly without the setters, so no change notifications or
				// layout pass occur, and a closed source does not hide the target's controls.
				this.closed			= source.closed;
				this.maximized		= source.maximized;
				this.maximumSize	= source.maximumSize;
				this.minimized		= source.minimized;
				this.minimumSize	= source.minimumSize;

				// Only the specified size is copied. The display size and the remembered docked
				// and floating sizes stay at the new pane's defaults.
				this.specifiedSize	= source.specifiedSize;

				this.text			= source.text;
				this.textTab		= source.textTab;
				this.toolTipCaption = source.toolTipCaption;
				this.toolTipTab		= source.toolTipTab;
				
				if ( source.ShouldSerializeTag() )
					this.tagValue = source.Tag;
			}
		}
		#endregion InitializeFrom

		#region HandlePaneButton
		internal void HandlePaneButton( PaneButton paneButton )
		{
			switch ( paneButton )
			{
				case PaneButton.Close:
				{
					DockablePaneBase pane;
					// In a tab or sliding group whose settings say to close the whole group, the
					// close button acts on the parent group instead of the single pane.
					if ( null != this.Parent && ( ChildPaneStyle.TabGroup == this.Parent.ChildPaneStyle 
						|| ChildPaneStyle.SlidingGroup == this.Parent.ChildPaneStyle )
						&& null != this.ParentGroupSettingsResolved 
						&& CloseButtonBehavior.CloseTabGroup == this.ParentGroupSettingsResolved.CloseButtonBehavior )
					{
						pane = this.Parent;
					}
					else
					{
						pane = this;
					}

					pane.Close( true );
					break;
				}
				case PaneButton.Minimize:
					// This toggles the field and goes through the setter, so a change notification
					// is raised.
					this.Minimized = !this.minimized;
					break;
				case PaneButton.Maximize:
					this.Maximized = !this.maximized;
					break;
				case PaneButton.Pin:
				{
					DockablePaneBase pane;
					if ( null != this.Parent && ( ChildPaneStyle.TabGroup == this.Parent.ChildPaneStyle 
						|| ChildPaneStyle.SlidingGroup == this.Parent.ChildPaneStyle )
						&& null != this.ParentGroupSettingsResolved 
						&& PinButtonBehavior.PinTabGroup == this.ParentGroupSettingsResolved.PinButtonBehavior )
					{
						pane = this.Parent;
					}
					else
					{
						pane = this;
					}

					// The unpinned check uses this pane even when the action is redirected to the
					// parent, and only unpinning needs a docked state.
					if (IsUnpinned)
					{
						pane.Pin();
					}
					else
					{
						switch (this.DockedState)
						{
							case Infragistics.Win.UltraWinDock.DockedState.Floating:
								throw new NotSupportedException( ResourceStringLookup.GetString("LE_V2_Exception_16") );
							case Infragistics.Win.UltraWinDock.DockedState.Docked:
								pane.Unpin();
								break;
						}
					}
					break;
				}
			}
		}
		#endregion HandlePaneButton

		#region InitControl

		/// <summary>
		/// This method is called in the construction phase of the object model and is used
		/// to set the internal manager of the pane.
		/// </summary>
		/// <param name="manager">Manager to which the collection belongs.</param>
		protected internal virtual void InitControl( UltraDockManager manager )
		{
			// The manager can be set only once; giving the same manager again does nothing, and
			// giving a different one throws.
			if ( manager == this.manager ) { return; }

			if ( null != this.manager )
			{
				throw new NotSupportedException( ResourceStringLookup.GetString("LE_V2_Exception_3") );
			}

			this.manager = manager;

			// Settings created before the manager was known are connected now. Settings created
			// after that are connected in the Settings getter instead.
			if ( null != this.settings )
			{
				this.settings.SetDockManager( this.manager );
				this.settings.SubObjectPropChanged += this.SubObjectPropChangeHandler;
			}
		}
		#endregion InitControl

		#region CanJoinGroup

		internal bool CanJoinGroup( DockableGroupPane inPane )
		{
			if ( null == inPane )
				return false;

			return inPane.CanParent( this );
		}
		#endregion CanJoinGroup

		#region DisplaysButtons

		internal bool DisplaysButtons
		{
			get
			{	
				// An unpinned pane offers only close and pin, so maximize and minimize do not
				// count toward having buttons here.
				if (IsUnpinned)
				{
					return ( IsButtonShown(PaneButton.Close)
						|| IsButtonShown(PaneButton.Pin));
				}

				switch (this.DockedState)
				{
					case Infragistics.Win.UltraWinDock.DockedState.Docked:				
						return	(IsButtonShown(PaneButton.Close)
							|| IsButtonShown(PaneButton.Maximize)
							|| IsButtonShown(PaneButton.Minimize)
							|| IsButtonShown(PaneButton.Pin));
					case Infragistics.Win.UltraWinDock.DockedState.Floating:
						// A floating dock area pane shows only the close button.
						if (this is DockAreaPane)
							return IsButtonShown(PaneButton.Close);
						return	(IsButtonShown(PaneButton.Close)
							|| IsButtonShown(PaneButton.Maximize)
							|| IsButtonShown(PaneButton.Minimize));
				}
				return false;
			}
		}
		#endregion DisplaysButtons

		#region IsButtonShown

		internal bool IsButtonShown( PaneButton button )
		{
			if ( null == this.Manager )
				return false;

			// Don't draw the buttons for sliding groups.
			// 
			if ( ChildPaneStyle.SlidingGroup == this.PaneStyle )
				return false;

			// When disabled buttons are hidden, a button that is not allowed is not shown;
			// otherwise it is shown according to the manager's flags alone and is then drawn
			// disabled.
			if ( this.Manager.ShowDisabledButtons == false )
				if ( this.IsButtonAllowed( button ) == false ) return false;

			switch ( button )
			{
				case PaneButton.Close:
					return Manager.ShowCloseButton;
				case PaneButton.Maximize:
					return (Manager.ShowMaximizeButton && !IsUnpinned);
				case PaneButton.Minimize:
					return (Manager.ShowMinimizeButton && !IsUnpinned);
				case PaneButton.Pin:
					// The pin button is never shown on a floating pane.
					return ( Manager.ShowPinButton && !(DockedState == DockedState.Floating) );
			}

			return false;
		}
		#endregion IsButtonShown

		#region IsButtonAllowed

		internal bool IsButtonAllowed( PaneButton button )
		{
			if ( null == this.Manager )
				return false;

			DockableGroupPane parent;

			switch ( button )
			{
				case PaneButton.Close:
					return ( this.SettingsResolved.AllowClose == Infragistics.Win.DefaultableBoolean.True );

				case PaneButton.Pin:
					if ( DockedState == DockedState.Floating )
						return false;

					return ( this.SettingsResolved.AllowPin == Infragistics.Win.DefaultableBoolean.True );

				case PaneButton.Maximize:
					parent = this.Parent;
					if ( null == parent )
						return false;

					if ( this.SettingsResolved.AllowMaximize == Infragistics.Win.DefaultableBoolean.False )
						return false;

					// If the pane is currently maximized then the maximize button should
					// appear enabled so the user can restore it back.
					// 
					return parent.CanDetachChildPane( this ) || this.Maximized;

				case PaneButton.Minimize:
					parent = this.Parent;
					if ( null == parent )
						return false;

					// Minimizing is allowed only when at least two panes are visible, so that the
					// last one visible cannot be collapsed.
					if ( parent.Panes.GetVisibleCount() < 2 )
						return false;

					if ( PaneStyle == ChildPaneStyle.TabGroup )
						return false;

					return ( this.SettingsResolved.AllowMinimize == Infragistics.Win.DefaultableBoolean.True );
			}

			return false;
		}
		#endregion IsButtonAllowed

		#region IsHotTracked

		internal bool IsHotTracked( HotTrackPaneArea area )
		{
			if ( null == this.manager )
				return false;

			return this.Manager.IsHotTracked( this, area );
		}
		#endregion IsHotTracked

		#endregion Protected Methods

		#region Internal

		#region AutomaticallyGenerated

		internal bool AutomaticallyGenerated 
		{
			get
			{
				return this.automaticallyGenerated;
			}

			set
			{
				this.automaticallyGenerated = value;
			}
		}

		#endregion

		#region RememberSizes

		/// <summary>
		/// Records the index and specified size for the state the pane is currently in, so that a
		/// later toggle can restore them. A floating pane stores them as floating, any other pane
		/// with a parent stores them as docked, and a docked pane without a parent records nothing.
		/// </summary>
		internal void RememberSizes( )
		{
			if ( null != this.DockAreaPane && DockedState == DockedState.Floating )
			{
				floatingIndex = this.Index;
				floatingSize = specifiedSize;
			}
			else if ( null != this.Parent )
			{
				dockedIndex = this.Index;
				dockedSize = specifiedSize;
			}
		}
		#endregion RememberSizes

		#region IsAncestorClosed

		internal bool IsAncestorClosed
		{
			get
			{
				// Walks every ancestor up to the root and stops at the first closed one.
				for ( DockableGroupPane parent = this.Parent; null != parent; parent = parent.Parent )
				{
					if ( parent.Closed )
						return true;
				}
				return false;
			}
		}

		#endregion IsAncestorClosed

		#region IsBeingRepositioned

		internal bool IsBeingRepositioned
		{
			get
			{
				return this.isBeingRepositioned;
			}

			set
			{
				this.isBeingRepositioned = value;
			}
		}

		#endregion

		#region DockedSize

		internal Size DockedSize
		{
			get
			{
				return this.dockedSize;
			}
		}

		#endregion DockedSize

		#region FloatingSize

		internal Size FloatingSize
		{
			get
			{
				return this.floatingSize;
			}
		}

		#endregion FloatingSize

		#region CanHandleMnemonic

		internal bool CanHandleMnemonic( char charCode )
		{
			// do not activate the pane unless it is visible
			if ( this.Closed )
				return false;

			// An unpinned pane is hidden until it slides out, so it still takes mnemonics while
			// not visible.
			if ( ! this.IsVisible && !this.IsUnpinned )
				return false;

			// We need to check this flag before checking the ChildPaneStyle. 
			if( this.IsUnpinned )
			{
				return Control.IsMnemonic( charCode, this.TextTabResolved );
			}

			if ( this.PaneStyle == ChildPaneStyle.TabGroup )
				return Control.IsMnemonic( charCode, this.TextTabResolved );
			else if ( this.PaneStyle == ChildPaneStyle.SlidingGroup )
				return Control.IsMnemonic( charCode, this.Text );

			return false;
		}

		#endregion CanHandleMnemonic

		#region ProcessMnemonic
		internal bool ProcessMnemonic( char charCode )
		{
			if ( !this.CanHandleMnemonic( charCode ) )
				return false;

			this.Activate( );

			return true;
		} 
		#endregion // ProcessMnemonic

		#region OnSubObjectPropChanged - DockablePaneBase

		/// <summary>
		/// Called when an object contained in a property is modified.
		/// </summary>
		/// <param name="propChange">Object initiating the event.</param>
		protected override void OnSubObjectPropChanged( PropChangeInfo propChange )
		{
			// Reading Settings here creates a settings object when none exists. Only changes
			// coming from the pane's own settings invalidate the element.
			if ( propChange.Source == this.Settings )
			{
				// The notification should be made so the appropriate events
				// can be fired.
				//
				this.NotifyPropChange( PropertyIds.Settings, propChange );
				
				// invalidate the element so changes in the settings can take affect
				this.InvalidateUIElement();
			}

			base.OnSubObjectPropChanged( propChange );
		}

		#endregion OnSubObjectPropChanged - DockablePaneBase

		#region PropertyChanged - DockablePaneBase

		/// <summary>
		/// Called when a property has been modified.
		/// </summary>
		/// <param name="propId">PropId of the modified property.</param>
		protected virtual void PropertyChanged( PropertyIds propId )
		{
			this.NotifyPropChange( propId );
		}
		#endregion PropertyChanged - DockablePaneBase

		#region DirtyUIElement
		/// <summary>
		/// Dirties the child elements of the associated element.
		/// </summary>
		internal protected virtual void DirtyUIElement( )
		{
			UIElement element = this.Element;

			if ( null == element )
				return;

			element.DirtyChildElements( true );
		} 
		#endregion // DirtyUIElement

		#region InvalidateUIElement

		/// <summary>
		/// Invalidates the associated element.
		/// </summary>
		internal protected virtual void InvalidateUIElement()
		{
			UIElement element = this.Element;

			if ( null != element )
				element.Invalidate();
		}

		#endregion InvalidateUIElement

		#region Collection Notifications

		/// <summary>
		/// Called when the pane is removed from a collection.
		/// </summary>
		/// <param name="primaryCollection">The collection from which the pane was removed.</param>
		protected override void OnRemovedFromCollection( KeyedSubObjectsCollectionBase primaryCollection )
		{
			// Only the pane collections are treated as the pane's primary collection; adding the
			// pane to or removing it from any other collection does not change its Parent.
			if ( primaryCollection is DockablePanesCollection )
				base.OnRemovedFromCollection( primaryCollection );
		}

		/// <summary>
		/// Called when the pane is added to a collection.
		/// </summary>
		/// <param name="primaryCollection">The collection to which the pane was added.</param>
		protected override void OnAddedToCollection( KeyedSubObjectsCollectionBase primaryCollection )
		{
			if ( primaryCollection is DockablePanesCollection )
				base.OnAddedToCollection( primaryCollection );
		}

		/// <summary>
		/// Called after deserialization to associate the pane with its parent's collection.
		/// </summary>
		/// <param name="parentPane">The parent pane.</param>
		protected internal virtual void DeserializationCallback( DockableGroupPane parentPane )
		{
			// After loading, the link to the parent's collection is restored without the pane
			// actually being added, so that Parent resolves again.
			if ( null != parentPane )
				this.OnAddedToCollection( parentPane.Panes );
		}

		#endregion Collection Notifications

		#region HideControls
		/// <summary>
		/// Hides the controls of the pane.
		/// </summary>
		protected internal abstract void HideControls( );
		#endregion // HideControls

		#region ContainingControl
		/// <summary>
		/// Returns the control that contains the pane.
		/// </summary>
		internal protected abstract	DockControlBase ContainingControl
		{
			get;
		} 
		#endregion // ContainingControl

		#region Metrics

		/// <summary>
		/// Returns the size information of the pane.
		/// </summary>
		internal protected virtual DockablePaneBase.PaneMetrics Metrics
		{
			get
			{
				if ( null == this.metrics )
				{
					this.metrics = new DockablePaneBase.PaneMetrics( this );
				}

				return this.metrics;
			}
		}
		#endregion //Metrics

		#region PaneMetrics Class
		
		/// <summary>
		/// Contains size information related to the pane such as its potential 
		/// size if displayed as a caption or sliding group button.
		/// </summary>
		protected internal class PaneMetrics
		{
			/// <summary>
			/// Holds the measured sizes of an element.
			/// </summary>
			protected	struct	SizeInfo
			{
				private Size textSize;
				private Size imageSize;
				private Size totalSize;
				private bool isDirty;

				/// <summary>
				/// The total size.
				/// </summary>
				public Size	TotalSize
				{
					get
					{
						return this.totalSize;
					}
					set
					{
						this.totalSize = value;
					}
				}

				/// <summary>
				/// The size of the text.
				/// </summary>
				public Size	TextSize
				{
					get
					{
						return this.textSize;
					}
					set
					{
						this.textSize = value;
					}
				}

				/// <summary>
				/// The size of the image.
				/// </summary>
				public Size	ImageSize
				{
					get
					{
						return this.imageSize;
					}
					set
					{
						this.imageSize = value;
					}
				}

				/// <summary>
				/// Indicates whether the sizes need to be recalculated.
				/// </summary>
				public bool IsDirty
				{
					get
					{
						return this.isDirty;
					}
					set
					{
						this.isDirty = value;
					}
				}
			}

			/// <summary>
			/// Creates the metrics for the specified pane.
			/// </summary>
			/// <param name="pane">The pane to measure.</param>
			public	PaneMetrics( DockablePaneBase pane )
			{
				this.pane = null;

				if ( null == pane )
					throw new ArgumentNullException( ResourceStringLookup.GetString("LE_V2_Exception_17") );

				this.pane = pane;

				this.captionMetrics = new SizeInfo( );
				this.slidingGroupMetrics = new SizeInfo();

				this.pane.SubObjectDisposed += new SubObjectDisposedEventHandler( this.OnPaneDisposed );
				// Any property change on the pane marks both sets of metrics as dirty.
				this.pane.SubObjectPropChanged += new SubObjectPropChangeEventHandler( this.OnPaneSubObjectPropChanged );
			}

			#region Data Members

			private	DockablePaneBase	pane;
			private	SizeInfo			captionMetrics;
			private	SizeInfo			slidingGroupMetrics;

			#endregion Data Members

			#region Properties

			#region CaptionSize

			/// <summary>
			/// Returns the size of the pane's caption.
			/// </summary>
			public Size CaptionSize 
			{
				get 
				{
					this.RecalcIfDirty( );

					return this.captionMetrics.TotalSize;
				}
			}
			#endregion CaptionSize

			#region SlidingGroupSize

			/// <summary>
			/// Returns the size of the pane's sliding group button.
			/// </summary>
			public Size SlidingGroupSize
			{
				get
				{
					this.RecalcIfDirty( );					
					return this.slidingGroupMetrics.TotalSize;
				}
			}

			#endregion // SlidingGroupSize

			#endregion Properties

			#region Methods
			#region Dispose

			private void OnPaneDisposed( SubObjectBase subObject )
			{
				this.pane.SubObjectDisposed -= new SubObjectDisposedEventHandler( this.OnPaneDisposed );
				this.pane.SubObjectPropChanged -= new SubObjectPropChangeEventHandler( this.OnPaneSubObjectPropChanged );
			}

			#endregion Dispose

			#region OnSubObjectPropChanged

			private void OnPaneSubObjectPropChanged( PropChangeInfo propChange )
			{
				this.captionMetrics.IsDirty	= true;
				this.slidingGroupMetrics.IsDirty	= true;			
			}
			#endregion OnSubObjectPropChanged

			#region RecalcSlidingGroupMetrics

			private void RecalcSlidingGroupMetrics()
			{
				GroupSettingsResolved	groupSettingsResolved = pane.ParentGroupSettingsResolved;
				bool					isCaptionVertical = this.pane.HasVerticalSlidingGroupButton;
				AppearanceData			appData = new AppearanceData();
				// All appearance properties are requested from the merge.
				AppearancePropFlags		requestedProps = (AppearancePropFlags)0x1FFFFFFFFL;
				
				pane.SettingsResolved.MergeSlidingGroupAppearanceLayers( ref appData, ref requestedProps,					
					false, false );

				
				// get the equivalent Image for the property
				Image				image = appData.GetImage( this.pane.Manager.ImageList );
				
				Size				imageSize = ImageAndTextUIElement.CalculateImageSize(
					image, this.pane.Manager.ScaleImages, this.pane.Manager.ImageSizeCaptionResolved, false );

				// calculate the size of the text if not-null

				String				text = this.pane.Text;
				
				// Some languages don't support text width and height otherwise.
				//
				if ( null == text || text.Length == 0 )
					text = "Wj";

				Control ctrl = this.GetContainerForMetrics( );
			
				// Without a control to measure against, the previous values are kept.
				if ( null == ctrl )
					return;

				Size				textSize = ImageAndTextUIElement.CalculateTextSize( 
					text,
					System.Drawing.Text.HotkeyPrefix.None,
					isCaptionVertical,
					ctrl,
					ref appData );

				ContentAlignment		contentAlign = 
					AppearanceData.ContentAlignmentFromHVAlign( appData.ImageHAlign, appData.ImageVAlign);

				// Without parent group settings, a fixed button style is used for the measurement.
				UIElementButtonStyle	buttonStyle = groupSettingsResolved == null
					? (UIElementButtonStyle)10 
					: groupSettingsResolved.SlidingGroupButtonStyle;

				Size					totalSize = ImageAndTextUIElement.CalculateButtonImageAndTextSize( imageSize,
									textSize,
									Size.Empty,
									Size.Empty,
									Size.Empty,
									isCaptionVertical,
									buttonStyle,
									UIElementButtonType.Button,
									Border3DSide.All,
									contentAlign );

				this.slidingGroupMetrics.TextSize	= textSize;
				this.slidingGroupMetrics.ImageSize	= imageSize;
				this.slidingGroupMetrics.TotalSize	= totalSize; 
			}

			#endregion RecalcSlidingGroupMetrics

			#region RecalcPaneCaptionMetrics
			private	void RecalcPaneCaptionMetrics( )
			{
				GroupSettingsResolved	groupSettingsResolved = pane.ParentGroupSettingsResolved;
				
				Location captionLocation = pane.CaptionLocation;

				bool					isCaptionVertical =
					( Location.Left == captionLocation ||  Location.Right == captionLocation );

				AppearanceData			appData = new AppearanceData();
				AppearancePropFlags		requestedProps = (AppearancePropFlags)0x1FFFFFFFFL;
				pane.SettingsResolved.MergeCaptionAppearanceLayers( ref appData,
					ref  requestedProps,					
					false, false );

				
				// get the equivalent Image for the property
				Image				image = appData.GetImage( this.pane.Manager.ImageList );
				
				// caption
				Size				imageSize = ImageAndTextUIElement.CalculateImageSize( 
					image, this.pane.Manager.ScaleImages, this.pane.Manager.ImageSizeCaptionResolved, false );

				// calculate the size of the text if not-null

				String				text = this.pane.Text;
				
				// Some languages don't support text width and height otherwise.
				//
				if ( null == text || text.Length == 0 )
					text = "Wj";

				Control				ctrl = this.GetContainerForMetrics();
			
				if ( null == ctrl )
					return;

				Size				textSize = ImageAndTextUIElement.CalculateTextSize( 
					text,
					System.Drawing.Text.HotkeyPrefix.None,
					isCaptionVertical,
					ctrl,
					ref appData );

				ContentAlignment	contentAlign = 
					AppearanceData.ContentAlignmentFromHVAlign( 
					appData.ImageHAlign, 
					appData.ImageVAlign );

			
				Size				totalSize = ImageAndTextUIElement.CalculateImageAndTextSize( imageSize,
									textSize,
									Size.Empty,
									Size.Empty,
									Size.Empty,
									isCaptionVertical,
									pane.SettingsResolved.BorderStyleCaption,
									Border3DSide.All,
									contentAlign);

				// The caption never becomes thinner than the caption image size across its narrow
				// axis, even when there is no image or text.
				Size defaultCaptionMinimumSize = null == this.pane.Manager ? UltraDockManager.fallbackCaptionImageSize : this.pane.Manager.ImageSizeCaptionResolved;

				if ( isCaptionVertical )
				{
					// make sure the width of the panel is at least identic to the image size
					if ( totalSize.Width < defaultCaptionMinimumSize.Width )
						totalSize.Width = defaultCaptionMinimumSize.Width;
				}
				else
				{
					// make sure the height of the panel is at least identic to the image size
					if ( totalSize.Height < defaultCaptionMinimumSize.Height )
						totalSize.Height = defaultCaptionMinimumSize.Height;	
				}

				this.captionMetrics.TextSize = textSize;
				this.captionMetrics.ImageSize = imageSize;
				this.captionMetrics.TotalSize = totalSize; 
			}
			#endregion RecalcPaneCaptionMetrics

			#region GetContainerForMetrics
			private Control GetContainerForMetrics( )
			{
				Control	ctrl = this.pane.ContainingControl;

				if ( null != ctrl )
					return ctrl;

				if ( null != this.pane.DockAreaPane && null != this.pane.DockAreaPane.Container )
					return this.pane.DockAreaPane.Container;

				if ( null != this.pane.Manager )
					return this.pane.Manager.AutoHideControl;

				return null;
			}
			#endregion GetContainerForMetrics

			#region RecalcIfDirty

			private void RecalcIfDirty( )
			{
				// The dirty flags are never checked, so both sets of metrics are measured again on
				// every read. Without a live manager, the last measured sizes are returned, or
				// Size.Empty if none have been measured.
				if ( this.pane == null || this.pane.Disposed || this.pane.Manager == null )
					return;

				this.RecalcSlidingGroupMetrics();
				this.RecalcPaneCaptionMetrics();
			}

			#endregion RecalcIfDirty
			#endregion Methods
		}
		
		#endregion PaneMetrics Class

		#region HasVerticalCaption
		internal bool HasVerticalCaption
		{
			get
			{
				if ( Infragistics.Win.DefaultableBoolean.False == this.SettingsResolved.ShowCaption )
					return false;

				Location captionLocation = this.CaptionLocation;
				return ( Location.Left == captionLocation || Location.Right == captionLocation );
			}
		} 
		#endregion // HasVerticalCaption

		#region HasVerticalSlidingGroupButton
		internal bool HasVerticalSlidingGroupButton
		{
			get
			{
				if ( ChildPaneStyle.SlidingGroup != this.PaneStyle )
					return false;

				GroupSettingsResolved parentSettings = this.ParentGroupSettingsResolved;
				if ( null == parentSettings )
					return false;

				return parentSettings.SlidingGroupOrientation == DefaultableOrientation.Vertical;
			}
		}
		#endregion // HasVerticalSlidingGroupButton

		#region PaneStyle
		internal ChildPaneStyle PaneStyle
		{
			get
			{
				// An unpinned pane is always treated as VerticalSplit, and a pane without a parent
				// as HorizontalSplit.
				if ( IsUnpinned )
					return ChildPaneStyle.VerticalSplit;

				if ( null == this.Parent )
					return ChildPaneStyle.HorizontalSplit;

				return Parent.ChildPaneStyle;
			}
		}

		#endregion // PaneStyle

		#region Tab
		internal DockTabItem Tab
		{
			get
			{
				// A disposed tab is replaced on the next access.
				if ( null == this.tab || this.tab.Disposed )
				{
					this.tab = new DockTabItem( this, true );
				}

				return this.tab;
			}
		}

		#endregion Tab

		#region CaptionLocation

		internal Location CaptionLocation
		{
			get
			{
				GroupSettingsResolved settingsResolved = this.ParentGroupSettingsResolved;

				if (null == settingsResolved)
					return Location.Default;

				// A pane with no parent has no group settings, so the null check above already
				// returns Default for it and this branch is never reached.
				if ( null == this.Parent )
					return settingsResolved.CaptionLocation;

				// If the pane is unpinned then it should have a top caption.
				//
				if ( this.IsUnpinned )
					return Location.Top;

				switch ( (ChildPaneStyle) this.PaneStyle )
				{
					case ChildPaneStyle.VerticalSplit:
						// A minimized pane in a vertical split puts its caption on the left, and
						// one in a horizontal split puts it on the top, so the collapsed caption
						// lies across the split axis.
						if ( this.MinimizedResolved )
							return Location.Left;
						break;

					case ChildPaneStyle.HorizontalSplit:
						if ( this.MinimizedResolved )
							return Location.Top;
						break;
				}

				return settingsResolved.CaptionLocation;
			}
		}

		#endregion // CaptionLocation

		#region Size

		/// <summary>
		/// The specified size of the pane.
		/// </summary>
		[Browsable(false)]
		public Size Size
		{
			get
			{
				Size size = this.specifiedSize;

				// A -1 component in the specified size means it was never set, so the default pane
				// size fills it in. Example: a specified size of (-1, 250) with the fallback
				// default (100, 300) reads as (100, 250).
				if ( size.Width == MinimumBoundSize.Width )
				{
					size.Width = this.DefaultPaneSize.Width;
				}

				if ( size.Height == MinimumBoundSize.Height )
				{
					size.Height = this.DefaultPaneSize.Height;
				}

				return size;
			}

			set
			{

				// Not allowed to specify values less than -1.
				//				
				if ( value.Width < MinimumBoundSize.Width )
					value.Width = 0;
				
				if ( value.Height < MinimumBoundSize.Height )
					value.Height = 0;

				this.ProcessPaneSize( true, value );
				this.PropertyChanged( PropertyIds.Size );
			}
		}

		/// <summary>
		/// Specifies whether the size has been explicitly set.
		/// </summary>
		/// <returns>True if the size has been set</returns>
		protected bool ShouldSerializeSize()
		{
			// This compares the resolved Size, where any -1 has already been replaced by the
			// default, so it is true even for a pane whose size was never set.
			return this.Size != MinimumBoundSize;
		}

		/// <summary>
		/// Resets the size to its default value.
		/// </summary>
		[EditorBrowsable( EditorBrowsableState.Advanced )]
		public void ResetSize()
		{
			// This passes through the Size setter, so a reset also triggers a sizing pass and a
			// Size change notification.
			this.Size = MinimumBoundSize;
		}

		/// <summary>
		/// Returns the actual size that the item will be displayed at based on its 
		/// size, parent size and size constraints.
		/// </summary>
		protected internal Size DisplaySize
		{
			get
			{
				return this.displaySize;
			}
		}

		/// <summary>
		/// Sets the specified and display size of the pane and lets the parent (or the
		/// pane itself if it has no parent) process the new sizes.
		/// </summary>
		/// <param name="enforceMinMax">Enforce minimum and maximum size constraints</param>
		/// <param name="newSize">New size to try for this item</param>		
		protected internal void ProcessPaneSize(bool enforceMinMax, Size newSize)
		{
			// The specified, display and contents sizes are all overwritten before the layout
			// check, so while layout is suspended or there is no manager the raw value is kept
			// unclamped and unmargined until a later pass processes it.
			this.specifiedSize = newSize;
			this.displaySize = newSize;
			this.contentsAreaSize = newSize;

			if ( this.IsLayoutSuspended )
				return;

			// A pane with a parent never sizes itself here: the parent re-runs its own sizing with
			// its current sizes so that all siblings are redistributed together, and each child
			// then gets its share through AdjustChildPaneSize.
			if ( null != this.Parent )
				this.Parent.InternalProcessPaneSize( enforceMinMax,
						this.Parent.Size,
						this.Parent.DisplaySize );
			else
				this.InternalProcessPaneSize( enforceMinMax, newSize, newSize );
		}

		/// <summary>
		/// Sets the specified and display size of the pane, optionally enforcing the
		/// minimum and maximum size constraints, calculates the size of the contents
		/// area and lets the child panes adjust their sizes.
		/// </summary>
		/// <param name="enforceMinMax">Enforce minimum and maximum size constraints</param>
		/// <param name="newSize">New size to try for this item</param>		
		/// <param name="displaySize">Size at which the item is displayed</param>
		protected internal virtual void InternalProcessPaneSize(bool enforceMinMax, Size newSize, Size displaySize )
		{
			this.displaySize = displaySize;
			this.contentsAreaSize = displaySize;

			// When layout is suspended only the specified size is recorded; min/max enforcement
			// and the margin deflation of the contents area are skipped, so ContentsAreaSize
			// equals the display size until the next sizing pass.
			if ( this.IsLayoutSuspended )
			{
				this.specifiedSize = newSize;
				return;
			}

			// With enforcement on, the clamped size replaces both the display size and the
			// specified size, so the clamped value is the one kept and serialized rather than the
			// request.
			if (enforceMinMax)
				this.displaySize = this.specifiedSize = EnforceMinMax( newSize );
			else
				this.specifiedSize = newSize;

			Margins margins = this.ContentsMargins;

			// Deflate size to compensate for margins.
			contentsAreaSize.Width -= margins.Left + margins.Right;
			// The contents area can become zero or negative when the margins exceed the display
			// size; nothing here clamps it. Example: display height 40 with a caption of 22,
			// borders of 1+1 and padding of 10+10 gives 40 - 44 = -4.
			contentsAreaSize.Height -= margins.Bottom + margins.Top;

			// Children adjust only after this pane's display and contents sizes are final, because
			// their sizes are derived from them.
			this.AdjustChildPaneSize( );
		}

		/// <summary>
		/// If this is a group pane that has children, this method is called when the size of
		/// this pane changes to give the children a chance to readjust their size.
		/// </summary>
		protected virtual void AdjustChildPaneSize( )
		{
		}

		/// <summary>
		/// Returns the default size of the pane
		/// </summary>
		protected virtual Size DefaultPaneSize
		{
			get
			{
				return FallbackPaneSize;
			}
		}

		/// <summary>
		/// Returns the requested size constrained by the minimum and maximum sizes,
		/// depending on the style of the parent.
		/// </summary>
		/// <param name="requestedSize">The size requested for the pane.</param>
		/// <returns>The realistic size of the pane.</returns>
		protected virtual Size EnforceMinMax( Size requestedSize )
		{
			// Only the axis the parent splits along is constrained; every other pane style returns
			// the request unchanged. Note that the width and height flags are passed on to the
			// three-argument overload, which clamps only the axes they select.
			bool width, height;

			switch ( this.PaneStyle )
			{
				case ChildPaneStyle.VerticalSplit:
					width = true;
					height = false;
					break;

				case ChildPaneStyle.HorizontalSplit:
					width = false;
					height = true;
					break;

				default:
					return requestedSize;
			}

			return this.EnforceMinMax( requestedSize, width, height );
		}

		/// <summary>
		/// Returns the requested size constrained by the minimum and maximum sizes of the pane.
		/// </summary>
		/// <param name="requestedSize">The size requested for the pane.</param>
		/// <param name="width">Indicates whether the width is constrained.</param>
		/// <param name="height">Indicates whether the height is constrained.</param>
		/// <returns>The constrained size.</returns>
		protected Size EnforceMinMax( Size requestedSize, bool width, bool height )
		{
			Size size = requestedSize;
			Size minimum = this.MinimumSize;
			Size maximum = this.MaximumSize;

			// A negative bound means no limit, so each side is checked only when it is 0 or more.
			// Example: minimum (-1, 50) with a request of (30, 20) gives (30, 50).
			if ( width && minimum.Width >= 0 && size.Width < minimum.Width )
				size.Width = minimum.Width;

			// A maximum is applied only when it is greater than the minimum, so a maximum at or
			// below the minimum is ignored and the minimum wins. Example: minimum width 200 with
			// maximum width 150 leaves a request of 300 at 300.
			if ( width && maximum.Width >= 0 && maximum.Width > minimum.Width && size.Width > maximum.Width )
				size.Width = maximum.Width;

			if ( height && minimum.Height >= 0 && size.Height < minimum.Height )
				size.Height = minimum.Height;

			if ( height && maximum.Height >= 0 && maximum.Height > minimum.Height && size.Height > maximum.Height )
				size.Height = maximum.Height;

			return size;
		}

		/// <summary>
		/// Returns a Margins object describing the margins of space surround this pane's
		/// border, caption and padding. These margins immediately surround
		/// the pane's contents area and hence describe the contents area's insets from the pane's
		/// outside edges.
		/// </summary>
		protected internal virtual Margins ContentsMargins
		{
			get
			{
				Margins margins;
				margins = new Margins();

				PaneSettingsResolved settings = this.SettingsResolved;

				// As with the minimum size, only a ShowCaption that resolves to True reserves
				// caption space; the border widths and padding are always added.
				if ( settings.ShowCaption == Infragistics.Win.DefaultableBoolean.True )
				{
					Size captionMetrics;
					
					if ( this.PaneStyle == ChildPaneStyle.SlidingGroup )
					{
						Size imageMetrics = this.Metrics.SlidingGroupSize;

						// A sliding group button takes space only on the left or top, never on the
						// right or bottom.
						if ( this.HasVerticalSlidingGroupButton )
							margins.Left += imageMetrics.Width;
						else
							margins.Top += imageMetrics.Height;
					}
					else
					{
						captionMetrics = this.Metrics.CaptionSize;

						switch ( this.CaptionLocation )
						{
							case Location.Left:
								margins.Left += captionMetrics.Width;
								break;
							case Location.Right:
								margins.Right += captionMetrics.Width;
								break;
							case Location.Top:
								margins.Top += captionMetrics.Height;
								break;
							case Location.Bottom:
								margins.Bottom += captionMetrics.Height;
								break;
							default:
								break;
						}
					}
				}

				UIElementBorderWidths borderWidths = DrawUtility.CalculateBorderWidths(settings.BorderStylePane);
				margins.Inflate( borderWidths, Border3DSide.All );


				// Factor in the user-specified padding
				margins.Left += settings.PaddingLeft;
				margins.Right += settings.PaddingRight;
				margins.Top += settings.PaddingTop;
				margins.Bottom += settings.PaddingBottom;

				return margins;
			}
		}
		
		#endregion Size

		#region ContentsAreaSize
		internal Size ContentsAreaSize
		{
			get
			{
				return this.contentsAreaSize;
			}
		}

		#endregion ContentsAreaSize

		#region ClientRectAvailable

		/// <summary>
		/// Processes the current size and display size of the pane again.
		/// </summary>
		protected void SyncPaneSize( )
		{
			this.InternalProcessPaneSize( false, this.Size, this.DisplaySize );
		}
		#endregion ClientRectAvailable

		#endregion Internal

		#region ICloneable Members

		/// <summary>
		/// Clones a <see cref="DockablePaneBase"/> object. The parents are not cloned by this method.
		/// </summary>
		/// <returns>Returns an new object instance that doesn't belong to any collection.</returns>
		object ICloneable.Clone()
		{
			// The clone comes from CreateNewPane, so it has a new id and no manager, parent or
			// collection.
			PropertyCategories flags = PropertyCategories.General | PropertyCategories.Settings
				| PropertyCategories.GroupSettings | PropertyCategories.DefaultPaneSettings;
			DockablePaneBase clone = CreateNewPane();
			clone.InitializeFrom( this, flags );
			
			return clone;
		}


		/// <summary>
		/// When overriden in a derived class creates a new instance of pane of
		/// the derived class type.
		/// </summary>
		/// <returns>A new pane instance.</returns>
		protected internal abstract DockablePaneBase CreateNewPane();

		#endregion ICloneable Members

		#region Private Methods

		#region IsLayoutSuspended
		/// <summary>
		/// Indicates whether the layout of the manager is suspended or there is no manager.
		/// </summary>
		protected bool IsLayoutSuspended
		{
			get
			{
				// No manager counts as suspended, so a pane that is not attached only records
				// sizes.
				return null == this.Manager || this.Manager.IsLayoutSuspended;
			}
		}

		#endregion IsLayoutSuspended

		#endregion Private Methods

		#region ISerializable Members

		void ISerializable.GetObjectData( SerializationInfo info, StreamingContext context)
		{
			this.GetObjectData( info, context );
		}

		#endregion ISerializable Members

		#region CanParent

		/// <summary>
		/// Indicates whether this pane can be the parent of the specified pane.
		/// </summary>
		/// <param name="pane">The pane to check.</param>
		/// <returns>True if the pane can be parented.</returns>
		protected internal abstract bool CanParent( DockablePaneBase pane );

		#endregion // CanParent
	}
	#endregion DockablePaneBase
}
