/*
 * Builds a designer property page for an UltraDockManager: tree views on the left list the docked
 * and floating dock areas with their nested group and control panes, and a property grid on the
 * right shows the object behind the selected node. InitializeControl must run after construction;
 * it stores the manager, fills both trees through RecursivelyAddNodes and hooks the manager's
 * PropertyChanged event. Every node icon comes from one shared image list. The constructor fills
 * it with a blank image and the strips added by LoadImages, and GetControlPaneImageIndex appends
 * per-type toolbox images on demand. The indices LoadImages records are the base offsets that
 * GetImageIndex and GetDockedPanelImageIndex add to.
 */
namespace Infragistics.Win.UltraWinDock.Design
{
	using System;
	using System.Text;
	using System.ComponentModel;
	using System.ComponentModel.Design;
	using System.Collections;
	using System.Reflection;
	using System.Drawing;
	using System.Windows.Forms;

	using Infragistics.Shared;
	using Infragistics.Win;

	/// <summary>
	/// Property page that displays the docked and floating panes of an UltraDockManager.
	/// </summary>
	public partial class DockablePanesPropertyPage : UltraPropertyPageBase
	{
		#region Constructors

		/// <summary>
		/// Creates a new DockablePanesPropertyPage instance.
		/// </summary>
		public DockablePanesPropertyPage( )
			: base( )
		{
			this.InitializeComponent( );

			// These settings replace the size and Transparent color set in InitializeComponent, so
			// magenta pixels in the strips added below become transparent.
			this.imageListIcons.ImageSize = new Size( 16, 16 );
			this.imageListIcons.TransparentColor = Color.Magenta;
			this.treeViewDockedPanes.ImageList = this.imageListIcons;
			this.treeViewFloatingPanes.ImageList = this.imageListIcons;
			this.treeViewUndocked.ImageList = this.imageListIcons;

			// We need a blank image at the beginning of the list.
			//
			Bitmap bitmap = new Bitmap( 16, 16 );
			// Index 0 stays blank; GetControlPaneImageIndex returns 0 when a control type has no
			// image, so such a node shows no icon.
			imageListIcons.Images.Add( bitmap );
			// The plain strips are loaded first so they start at index 1, right after the blank
			// image; the hatched set follows, and each call records its own start and end indices.
			this.LoadImages( false );
			this.LoadImages( true );
			// Number of PaneGroupStyle members, five, used by GetDockedPanelImageIndex as the
			// number of images in each style row of the WindowType strip.
			this.count = Enum.GetValues( typeof( PaneGroupStyle ) ).Length;

			// Overrides the designer's true value so the grid hides its command pane.
			this.propertyGrid.CommandsVisibleIfAvailable = false;
			// Keeping the selection drawn lets the user see which node the grid is showing after
			// focus moves into the grid.
			this.treeViewDockedPanes.HideSelection = false;
			this.treeViewFloatingPanes.HideSelection = false;
			this.treeViewUndocked.HideSelection = false;

			// Replaces the docked and floating label texts and tooltips from InitializeComponent
			// with localized resource strings; the undocked label keeps its designer text.
			this.UpdateResources( );
		}
		#endregion //Constructors
		
		#region Data Members

		// The dock manager whose property changes are currently being listened to
		UltraDockManager dockManager = null;

		/// <summary>
		/// Shows the dock manager first, then whatever object is stored in the Tag of the selected
		/// tree node.
		/// </summary>
		Shared.UltraPropPagePropertyGrid propertyGrid;

		private System.Windows.Forms.ImageList imageListIcons;
		private System.Windows.Forms.Splitter splitterVertical;
		private System.Windows.Forms.Panel panelMain;
		private System.Windows.Forms.Panel panelFloating;
		private System.Windows.Forms.Panel panelDocked;
		private System.Windows.Forms.Splitter splitterHorizontal;
		private System.Windows.Forms.Panel panelUndocked;
		private System.Windows.Forms.TreeView treeViewUndocked;
		private System.Windows.Forms.Label labelDocked;
		private System.Windows.Forms.TreeView treeViewDockedPanes;
		private System.Windows.Forms.Label labelFloating;
		private System.Windows.Forms.TreeView treeViewFloatingPanes;
		private System.Windows.Forms.Label labelUndocked;
		private System.Windows.Forms.ToolTip toolTip;
		private System.Windows.Forms.Splitter splitter1;
		private System.ComponentModel.IContainer components;

		// Track the index of the pane type images in the image list
		//
		private int unpinnedTabGroupDocumentImageIndex;
		/// <summary>
		/// unpinnedVertSplitImageIndex and unpinnedHorzSplitImageIndex hold the first and last
		/// index of the plain PaneType images; the TabGroupDocument fields hold where the hatched
		/// sets begin.
		/// </summary>
		private int unpinnedVertSplitImageIndex;
		private int unpinnedHorzSplitImageIndex;
		private int unpinnedSlidingGroupImageIndex;
		private int windowTabGroupDocumentIndex;
		private int windowVertSplitImageIndex;
		private int windowHorzSplitImageIndex;
		private int windowSlidingGroupImageIndex;
		private int count;
		#endregion //Data Members

		#region Component Designer generated code
		
		/// <summary>
		/// panelMain is docked left and stacks the docked tree (fill), a splitter, the floating
		/// tree, then a hidden splitter and a hidden undocked panel at the bottom; the property
		/// grid fills the space right of splitterVertical. All three trees share OnAfterSelect and
		/// OnItemDrag.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			this.splitterVertical = new System.Windows.Forms.Splitter();
			this.propertyGrid = new Shared.UltraPropPagePropertyGrid();
			this.imageListIcons = new System.Windows.Forms.ImageList( this.components );
			this.panelMain = new System.Windows.Forms.Panel();
			this.splitter1 = new System.Windows.Forms.Splitter();
			this.panelFloating = new System.Windows.Forms.Panel();
			this.treeViewFloatingPanes = new System.Windows.Forms.TreeView();
			this.labelFloating = new System.Windows.Forms.Label();
			this.panelDocked = new System.Windows.Forms.Panel();
			this.treeViewDockedPanes = new System.Windows.Forms.TreeView();
			this.labelDocked = new System.Windows.Forms.Label();
			this.splitterHorizontal = new System.Windows.Forms.Splitter();
			this.panelUndocked = new System.Windows.Forms.Panel();
			this.treeViewUndocked = new System.Windows.Forms.TreeView();
			this.labelUndocked = new System.Windows.Forms.Label();
			this.toolTip = new System.Windows.Forms.ToolTip( this.components );
			this.panelMain.SuspendLayout();
			this.panelFloating.SuspendLayout();
			this.panelDocked.SuspendLayout();
			this.panelUndocked.SuspendLayout();
			this.SuspendLayout();
			//
			// splitterVertical
			//
			this.splitterVertical.Location = new System.Drawing.Point( 296, 0 );
			this.splitterVertical.Name = "splitterVertical";
			this.splitterVertical.Size = new System.Drawing.Size( 6, 296 );
			this.splitterVertical.TabIndex = 1;
			this.splitterVertical.TabStop = false;
			//
			// propertyGrid
			//
			this.propertyGrid.CommandsVisibleIfAvailable = true;
			this.propertyGrid.Dock = System.Windows.Forms.DockStyle.Fill;
			this.propertyGrid.LargeButtons = false;
			this.propertyGrid.LineColor = System.Drawing.SystemColors.ScrollBar;
			this.propertyGrid.Location = new System.Drawing.Point( 302, 0 );
			this.propertyGrid.Name = "propertyGridMain";
			this.propertyGrid.Size = new System.Drawing.Size( 154, 296 );
			this.propertyGrid.TabIndex = 2;
			this.propertyGrid.Text = "propertyGrid1";
			this.propertyGrid.ViewBackColor = System.Drawing.SystemColors.Window;
			this.propertyGrid.ViewForeColor = System.Drawing.SystemColors.WindowText;
			//
			// imageListIcons
			//
			this.imageListIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit;
			this.imageListIcons.ImageSize = new System.Drawing.Size( 16, 16 );
			this.imageListIcons.TransparentColor = System.Drawing.Color.Transparent;
			//
			// panelMain
			//
			this.panelMain.Controls.AddRange( new System.Windows.Forms.Control[] {
																																					this.panelDocked,
																																					this.splitter1,
																																					this.panelFloating,
																																					this.splitterHorizontal,
																																					this.panelUndocked} );
			this.panelMain.Dock = System.Windows.Forms.DockStyle.Left;
			this.panelMain.Name = "panelMain";
			this.panelMain.Size = new System.Drawing.Size( 296, 296 );
			this.panelMain.TabIndex = 3;
			//
			// splitter1
			//
			this.splitter1.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.splitter1.Location = new System.Drawing.Point( 0, 132 );
			this.splitter1.Name = "splitter1";
			this.splitter1.Size = new System.Drawing.Size( 296, 6 );
			this.splitter1.TabIndex = 7;
			this.splitter1.TabStop = false;
			//
			// panelFloating
			//
			this.panelFloating.Controls.AddRange( new System.Windows.Forms.Control[] {
																																									this.treeViewFloatingPanes,
																																									this.labelFloating} );
			this.panelFloating.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.panelFloating.Location = new System.Drawing.Point( 0, 138 );
			this.panelFloating.Name = "panelFloating";
			this.panelFloating.Size = new System.Drawing.Size( 296, 120 );
			this.panelFloating.TabIndex = 6;
			//
			// treeViewFloatingPanes
			//
			this.treeViewFloatingPanes.Dock = System.Windows.Forms.DockStyle.Fill;
			this.treeViewFloatingPanes.ImageList = this.imageListIcons;
			this.treeViewFloatingPanes.Location = new System.Drawing.Point( 0, 16 );
			this.treeViewFloatingPanes.Name = "treeViewFloatingPanes";
			this.treeViewFloatingPanes.Size = new System.Drawing.Size( 296, 104 );
			this.treeViewFloatingPanes.TabIndex = 14;
			this.treeViewFloatingPanes.ItemDrag += new System.Windows.Forms.ItemDragEventHandler( this.OnItemDrag );
			this.treeViewFloatingPanes.AfterSelect += new System.Windows.Forms.TreeViewEventHandler( this.OnAfterSelect );
			//
			// labelFloating
			//
			this.labelFloating.BackColor = System.Drawing.SystemColors.ControlDarkDark;
			this.labelFloating.Dock = System.Windows.Forms.DockStyle.Top;
			this.labelFloating.ForeColor = System.Drawing.SystemColors.ControlLightLight;
			this.labelFloating.Name = "labelFloating";
			this.labelFloating.Size = new System.Drawing.Size( 296, 16 );
			this.labelFloating.TabIndex = 13;
			this.labelFloating.Text = "Floating Panes:";
			this.toolTip.SetToolTip( this.labelFloating, "Displays the floating dock area panes." );
			//
			// panelDocked
			//
			this.panelDocked.Controls.AddRange( new System.Windows.Forms.Control[] {
																																								this.treeViewDockedPanes,
																																								this.labelDocked} );
			this.panelDocked.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panelDocked.Name = "panelDocked";
			this.panelDocked.Size = new System.Drawing.Size( 296, 132 );
			this.panelDocked.TabIndex = 4;
			//
			// treeViewDockedPanes
			//
			this.treeViewDockedPanes.Dock = System.Windows.Forms.DockStyle.Fill;
			this.treeViewDockedPanes.ImageList = this.imageListIcons;
			this.treeViewDockedPanes.Location = new System.Drawing.Point( 0, 16 );
			this.treeViewDockedPanes.Name = "treeViewDockedPanes";
			this.treeViewDockedPanes.Size = new System.Drawing.Size( 296, 116 );
			this.treeViewDockedPanes.TabIndex = 14;
			this.treeViewDockedPanes.ItemDrag += new System.Windows.Forms.ItemDragEventHandler( this.OnItemDrag );
			this.treeViewDockedPanes.AfterSelect += new System.Windows.Forms.TreeViewEventHandler( this.OnAfterSelect );
			//
			// labelDocked
			//
			this.labelDocked.BackColor = System.Drawing.SystemColors.ControlDarkDark;
			this.labelDocked.Dock = System.Windows.Forms.DockStyle.Top;
			this.labelDocked.ForeColor = System.Drawing.SystemColors.ControlLightLight;
			this.labelDocked.Name = "labelDocked";
			this.labelDocked.Size = new System.Drawing.Size( 296, 16 );
			this.labelDocked.TabIndex = 13;
			this.labelDocked.Text = "Docked Panes:";
			this.toolTip.SetToolTip( this.labelDocked, "Displays the docked DockAreaPanes." );
			//
			// splitterHorizontal
			//
			this.splitterHorizontal.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.splitterHorizontal.Location = new System.Drawing.Point( 0, 258 );
			this.splitterHorizontal.Name = "splitterHorizontal";
			this.splitterHorizontal.Size = new System.Drawing.Size( 296, 6 );
			this.splitterHorizontal.TabIndex = 3;
			this.splitterHorizontal.TabStop = false;
			this.splitterHorizontal.Visible = false;
			//
			// panelUndocked
			//
			this.panelUndocked.Controls.AddRange( new System.Windows.Forms.Control[] {
																																									this.treeViewUndocked,
																																									this.labelUndocked} );
			this.panelUndocked.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.panelUndocked.Location = new System.Drawing.Point( 0, 264 );
			this.panelUndocked.Name = "panelUndocked";
			this.panelUndocked.Size = new System.Drawing.Size( 296, 32 );
			this.panelUndocked.TabIndex = 5;
			this.panelUndocked.Visible = false;
			//
			// treeViewUndocked
			//
			this.treeViewUndocked.Dock = System.Windows.Forms.DockStyle.Fill;
			this.treeViewUndocked.ImageList = this.imageListIcons;
			this.treeViewUndocked.Location = new System.Drawing.Point( 0, 16 );
			this.treeViewUndocked.Name = "treeViewUndocked";
			this.treeViewUndocked.Size = new System.Drawing.Size( 296, 16 );
			this.treeViewUndocked.TabIndex = 2;
			this.treeViewUndocked.ItemDrag += new System.Windows.Forms.ItemDragEventHandler( this.OnItemDrag );
			this.treeViewUndocked.AfterSelect += new System.Windows.Forms.TreeViewEventHandler( this.OnAfterSelect );
			//
			// labelUndocked
			//
			this.labelUndocked.BackColor = System.Drawing.SystemColors.ControlDarkDark;
			this.labelUndocked.Dock = System.Windows.Forms.DockStyle.Top;
			this.labelUndocked.ForeColor = System.Drawing.SystemColors.ControlLightLight;
			this.labelUndocked.Name = "labelUndocked";
			this.labelUndocked.Size = new System.Drawing.Size( 296, 16 );
			this.labelUndocked.TabIndex = 13;
			this.labelUndocked.Text = "Undocked Controls";
			this.toolTip.SetToolTip( this.labelUndocked, "Displays the controls which are not currently associated with a dockable control pane." );
			//
			// DockablePanesPropertyPage
			//
			this.Controls.AddRange( new System.Windows.Forms.Control[] {
																																	 this.propertyGrid,
																																 this.splitterVertical,
																																	 this.panelMain} );
			this.Name = "DockablePanesPropertyPage";
			this.Size = new System.Drawing.Size( 456, 296 );
			this.panelMain.ResumeLayout( false );
			this.panelFloating.ResumeLayout( false );
			this.panelDocked.ResumeLayout( false );
			this.panelUndocked.ResumeLayout( false );
			this.ResumeLayout( false );

		}
		#endregion Component Designer generated code
		
		#region Overrides

		/// <summary>
		///  Releases the resources used by the <see cref="DockablePanesPropertyPage"/>.
		/// </summary>
		/// <param name="disposing"><b>true</b> if managed resources should be disposed; otherwise, <b>false</b>.</param>
		protected override void Dispose( bool disposing )
		{
			// Managed members are released only on explicit disposal, not on the finalizer path.
			if ( disposing )
			{
				if ( this.components != null )
					this.components.Dispose( );

				// Clean up any resources being used.
				//
				if ( null != imageListIcons )
					imageListIcons.Dispose( );
			}

			base.Dispose( disposing );
		}

		/// <summary>
		/// Appends two strips, PaneType.bmp then WindowType.bmp, to imageListIcons and records
		/// where each starts and ends. AddStrip cuts a strip into 16x16 images, so a strip five
		/// images wide added after the blank image lands at indices 1 to 5. With isFloating true
		/// each strip is first copied and overlaid with a 50% hatch, giving the greyed set used for
		/// dithered panes.
		/// </summary>
		private void LoadImages( bool isFloating )
		{
			// Record the starting index of the images.
			//
			if ( isFloating == true )
				this.unpinnedTabGroupDocumentImageIndex = this.imageListIcons.Images.Count;
			else
				this.unpinnedVertSplitImageIndex = this.imageListIcons.Images.Count;
			
			// Load in the pane type image first
			Image sourceImage = LoadManifestImage( "PaneType.bmp" );
			Bitmap paneImage;
			Graphics g;

			// Dither the images used for floating panes
			if ( isFloating )
			{
				// The hatch is drawn on a copy so sourceImage is untouched; its transparent
				// foreground leaves every other pixel of the icon as it was and paints the rest in
				// the window color.
				paneImage = new Bitmap( sourceImage );

				g = System.Drawing.Graphics.FromImage( paneImage);
				System.Drawing.Drawing2D.HatchBrush paneFillBrush = new System.Drawing.Drawing2D.HatchBrush( System.Drawing.Drawing2D.HatchStyle.Percent50, Color.Transparent, SystemColors.Window );
				g.FillRectangle( paneFillBrush, 0, 0, sourceImage.Width, sourceImage.Height );
				g.Dispose( );
				paneFillBrush.Dispose( );

				this.imageListIcons.Images.AddStrip( paneImage );
			}
			else
				this.imageListIcons.Images.AddStrip( sourceImage );

			// Last index of the PaneType images just added.
			if ( isFloating )
				this.unpinnedSlidingGroupImageIndex = this.imageListIcons.Images.Count - 1;
			else
				this.unpinnedHorzSplitImageIndex = this.imageListIcons.Images.Count - 1;


			// The WindowType images start right after the PaneType images.
			if ( isFloating )
				this.windowTabGroupDocumentIndex = this.imageListIcons.Images.Count;
			else
				this.windowVertSplitImageIndex = this.imageListIcons.Images.Count;

			// GetDockedPanelImageIndex reads this strip as rows of count images, one row per child
			// pane style and one column per docked location.
			sourceImage = LoadManifestImage( "WindowType.bmp" );
			
			// Dither the images used for floating panes
			if ( isFloating )
			{
				paneImage = new Bitmap( sourceImage );

				g = System.Drawing.Graphics.FromImage( paneImage);
				System.Drawing.Drawing2D.HatchBrush paneFillBrush = new System.Drawing.Drawing2D.HatchBrush( System.Drawing.Drawing2D.HatchStyle.Percent50, Color.Transparent, SystemColors.Window );
				g.FillRectangle( paneFillBrush, 0, 0, sourceImage.Width, sourceImage.Height );
				g.Dispose( );
				paneFillBrush.Dispose( );

				this.imageListIcons.Images.AddStrip( paneImage );
			}
			else
				this.imageListIcons.Images.AddStrip( sourceImage );

			if ( isFloating )
				this.windowSlidingGroupImageIndex = this.imageListIcons.Images.Count;
			else
				this.windowHorzSplitImageIndex = this.imageListIcons.Images.Count - 1;
		}
		#endregion Overrides
		
		#region Private Members

		private UltraDockManager dockManagerCoreObject = null;
		private Hashtable byTypeTable = new Hashtable( 4);
		private Hashtable byTypeAndStateTable = new Hashtable( 4);

		/// <summary>
		/// Initializes the property page with the UltraDockManager being edited.
		/// </summary>
		/// <param name="baseObject">The UltraDockManager to display.</param>
		public override void InitializeControl( object baseObject )
		{
			// Any other object is rejected before any state changes.
			if ( !( baseObject is UltraDockManager ) )
				throw new NotSupportedException( ResourceStringLookup.GetString( "LE_V2_Exception_0" ) );

			this.dockManagerCoreObject = (UltraDockManager)baseObject;

			// Initialize common properties
			this.propertyGrid.Initialize( (Component)this.dockManagerCoreObject );

			// Create tree nodes.
			//
			this.InitializeTreeView( true, this.treeViewDockedPanes );
			this.InitializeTreeView( false, this.treeViewFloatingPanes );

			// Called last so the event is wired only after both trees are built; calling
			// InitializeControl again with the same manager leaves the subscription as it is.
			this.BindPropChangeHandlers( );
		}
		#endregion //Private Members

		#region Utilities

			#region InitializeTreeView

		/// <summary>
		/// Rebuilds one tree from the manager's dock areas. With isDocked true only floating areas
		/// are skipped, and with false only docked ones, so a DockedState that is neither value
		/// would appear in both trees. Each area becomes a root node with control panes shown and
		/// not dithered.
		/// </summary>
		private void InitializeTreeView( bool isDocked, TreeView treeView )
		{
			// Clear tree view nodes first
			//
			treeView.Nodes.Clear( );

			// Add dock area nodes
			//
			DockAreaPane docked;
			DockAreaPaneEnumerator enumerator;
			enumerator = this.dockManagerCoreObject.DockAreas.GetEnumerator( );

			while ( enumerator.MoveNext() )
			{
				docked = enumerator.Current;

				if ( ( isDocked == true ) && ( DockedState.Floating == docked.DockedState ) )
				{
					continue;
				}
				if ( ( isDocked == false ) && ( DockedState.Docked == docked.DockedState ) )
				{
					continue;
				}

				this.RecursivelyAddNodes( treeView.Nodes, docked, true, false );
			}
		}
		#endregion //InitializeTreeView

		#region RecursivelyInitializeTree

		/// <summary>
		/// Builds the node for dockPane and its whole subtree before adding it to nodeColl. A group
		/// node gets one child per pane in its Panes collection, visited undithered, then, when
		/// showControlPanes is true, a greyed child for each manager control pane that is in the
		/// other state but belongs to this group in this group's state. A control pane node gets
		/// one child for its hosted control.
		/// </summary>
		private void RecursivelyAddNodes( TreeNodeCollection nodeColl, DockablePaneBase dockPane,
			bool showControlPanes, bool ditherPane )
		{

			// If the group doesn't contain any control panes, then dither it.
			//
			if ( dockPane is DockableGroupPane && !( (DockableGroupPane)dockPane ).ContainsControlPane( true ) )
				ditherPane = true;

			// The dither flag picks the hatched icon set here and the grey text below.
			int imageIndex = this.GetImageIndex( dockPane, ditherPane );

			DockablePaneNode node = new DockablePaneNode( dockPane, dockPane.ToString( ),imageIndex );

			// Set this as the tag to help identify which dock pane the node
			// represents.
			//
			node.Tag = dockPane;

			// Dither the tree node if it's marked to be dithered.
			//
			if ( ditherPane )
				node.ForeColor = SystemColors.GrayText;

			#region If this is a DockableGroupPane, iterate through its stack

			if ( dockPane is DockableGroupPane )
			{
				DockableGroupPane myGroup;
				myGroup = (DockableGroupPane)dockPane;

				DockablePaneBase childPane;
				DockablePaneBaseEnumerator iter;
				iter = myGroup.Panes.GetEnumerator( );

				while( iter.MoveNext() )
				{
					childPane = iter.Current;
					
					this.RecursivelyAddNodes(node.Nodes, childPane, showControlPanes, false );
				}

				// Recursively add all the controlpanes
				if( showControlPanes )
				{
					// We need to show the unplaced contained panes as well
					//
					DockableControlPane contPane;
					DockableControlPaneEnumerator contIter;
					contIter = this.dockManagerCoreObject.ControlPanes.GetEnumerator();

					while( contIter.MoveNext() )
					{
						contPane = contIter.Current;

						// switch dock state
						if (  myGroup.DockedState != contPane.DockedState )
						{
							// A control pane that is docked while this group floats is listed
							// under the group only if the group is its floating parent, and the
							// reverse holds for a docked group.
							if ( DockedState.Floating == myGroup.DockedState )
							{
								if ( contPane.ParentFloating == myGroup )
									this.RecursivelyAddNodes(node.Nodes, contPane, showControlPanes, true );
							}
							else if ( DockedState.Docked == myGroup.DockedState )
							{
								if ( contPane.ParentDocked == myGroup )
									this.RecursivelyAddNodes(node.Nodes, contPane, showControlPanes, true );
							}
						}
					}
				}

				// Group nodes are shown expanded.
				node.Expand();
			}
			#endregion //If this is a DockableGroupPane, iterate through its stack
			else
			if ( dockPane is DockableControlPane )
			{
				// The child's Tag is the hosted control, so selecting it shows the control's
				// properties rather than the pane's.
				this.AddControlNode( node.Nodes, (DockableControlPane)dockPane, ditherPane  );
			}

			// Added last, so the node enters the tree with all its children attached.
			nodeColl.Add( node );
		}
		#endregion RecursivelyInitializeTree

		#region AddControlNode

		private void AddControlNode( TreeNodeCollection nodeColl, DockableControlPane controlPane, bool ditherPane )
		{
			// A pane with no hosted control gets no child node.
			if ( null == controlPane.Control )
				return;

			// Get an image index based on the type of the control.
			//
			int imageIndex = this.GetControlPaneImageIndex( controlPane.Control, ditherPane );

			// The node text is the control's Name.
			DockablePaneNode node = new DockablePaneNode(controlPane, controlPane.Control.Name, imageIndex);
			node.Tag = controlPane.Control;

			// Dither the tree node if it's marked to be dithered.
			//
			if ( ditherPane )
				node.ForeColor = SystemColors.GrayText;

			nodeColl.Add( node ); 
		}
		#endregion // AddControlNode

		#region GetImageIndex

		/// <summary>
		/// Dock areas are routed to the WindowType images. Groups get an offset of 1 to 4 by
		/// ChildPaneStyle from the start of the plain or hatched PaneType set; any other style or
		/// pane kind gets that set's first image. For example, an undithered TabGroup group maps to
		/// unpinnedVertSplitImageIndex + 3, which is 4 when the set starts at 1.
		/// </summary>
		private int GetImageIndex( DockablePaneBase pane, bool ditherPane )
		{
			if ( pane is DockAreaPane )
			{
				DockAreaPane dockArea = (DockAreaPane)pane;
				return this.GetDockedPanelImageIndex( dockArea.DockedLocation, dockArea.ChildPaneStyle, ditherPane );
			}
			else if ( pane is DockableGroupPane )
			{
				ChildPaneStyle style = ((DockableGroupPane)pane).ChildPaneStyle;

				int index = ditherPane ? this.unpinnedTabGroupDocumentImageIndex : this.unpinnedVertSplitImageIndex;

				switch( style )
				{
					case ChildPaneStyle.HorizontalSplit:
						index = index + 1;
						break;
					case ChildPaneStyle.VerticalSplit:
						index = index + 2;
						break;
					case ChildPaneStyle.TabGroup:
						index = index + 3 ;
						break;
					case ChildPaneStyle.SlidingGroup:
						index = index + 4;
						break;

				}

				return index;
			}

			return ditherPane ? this.unpinnedTabGroupDocumentImageIndex : this.unpinnedVertSplitImageIndex;
		}
		#endregion //GetImageIndex

		#region GetDockedPanelImageIndex

		/// <summary>
		/// Computes start + row * count + column, where the style gives the row and the docked
		/// location gives the column. For example, an undithered VerticalSplit area docked right
		/// gives windowVertSplitImageIndex + 5 + 1 with count at 5, and a floating TabGroup area
		/// gives start + 15 + 4. Unlisted styles or locations add nothing.
		/// </summary>
		private int GetDockedPanelImageIndex( DockedLocation dockLocation, ChildPaneStyle defaultStyle, bool ditherPane )
		{
			int imageIndex = ditherPane ? this.windowTabGroupDocumentIndex : this.windowVertSplitImageIndex;

			switch( defaultStyle )
			{
				case ChildPaneStyle.HorizontalSplit:
					imageIndex = imageIndex;
					break;
				case ChildPaneStyle.VerticalSplit:
					imageIndex += (count * 1);
					break;
				case ChildPaneStyle.TabGroup:
					imageIndex += (count * 3);
					break;
				case ChildPaneStyle.SlidingGroup:
					imageIndex += (count * 2);
					break;
			}

			switch ( dockLocation )
			{
				case DockedLocation.DockedLeft:
					imageIndex = imageIndex;
					break;
				case DockedLocation.DockedRight:
					imageIndex += 1;
					break;
				case DockedLocation.DockedTop:
					imageIndex += 3;
					break;
				case DockedLocation.DockedBottom:
					imageIndex += 2;
					break;
				case DockedLocation.Floating:
					imageIndex += 4;
					break;
			}

			return imageIndex;
		}
		#endregion //GetDockedPanelImageIndex

		#region GetControlPaneImageIndex

		/// <summary>
		/// Returns the image list index of the toolbox icon for the control's type, adding the
		/// image the first time a type is seen. Plain and hatched icons are cached in separate
		/// tables keyed by Type, so each type adds at most two entries. A type with no icon returns
		/// 0, the blank image, and is not cached, so its lookup is repeated on each call.
		/// </summary>
		private int GetControlPaneImageIndex( Control control, bool ditherPane )
		{
			Type t = control.GetType();

			if ( !ditherPane && this.byTypeTable.ContainsKey( t ) )
				return (int)this.byTypeTable[t];
			if ( ditherPane && this.byTypeAndStateTable.ContainsKey( t ) )
				return (int)this.byTypeAndStateTable[t];

			Image image = this.GetWindowTypeImageImage( t );

			if ( null == image )
				return 0;

			// Make the image transparent
			//
			if ( image is Bitmap )
				((Bitmap)image).MakeTransparent( );

			// The hatch is drawn on the loaded image itself, giving the same greyed look as the
			// hatched sets from LoadImages.
			if ( ditherPane )
			{
				Graphics graphics = Graphics.FromImage( image );
				System.Drawing.Drawing2D.HatchBrush hatchBrush = new System.Drawing.Drawing2D.HatchBrush( System.Drawing.Drawing2D.HatchStyle.Percent50, Color.Transparent, SystemColors.Window );
				graphics.FillRectangle( hatchBrush, 0, 0, image.Width, image.Height );
				hatchBrush.Dispose( );
				graphics.Dispose( );
			}

			this.imageListIcons.Images.Add( image );
			// Images.Add appends, so the new image sits at the last index.
			int index = this.imageListIcons.Images.Count - 1;
			
			// Cache the image index in the above hash table so when a similar request for
			// an image index is made, we don't add the same image more than once and
			// keep the image list as small as possible.
			//
			if ( ditherPane )
				this.byTypeAndStateTable.Add( t, index );
			else
				this.byTypeTable.Add( t, index );

			return index;
		}

		#endregion // GetControlPaneImageIndex

		#region GetWindowTypeImageImage

		/// <summary>
		/// Checks ToolboxBitmapAttribute first, including attributes inherited from base types, and
		/// returns the first image one yields for this type. Otherwise it looks in the type's own
		/// assembly for a resource named by the type's full name plus .bmp. It returns null when
		/// neither is found.
		/// </summary>
		private Image GetWindowTypeImageImage( Type type )
		{
			object[] attributes = type.GetCustomAttributes( typeof(System.Drawing.ToolboxBitmapAttribute), true );
			if ( (attributes != null ) && (attributes.Length > 0) )
			{
				foreach ( ToolboxBitmapAttribute attr in attributes )
				{
					// pass the type as we need to check the type of image attribute
					//
					Image image = attr.GetImage( type );
					if ( null != image )
						return image;
				}
			}

			// Not defined in the type, see if the embedded image file exists
			//
			string fileName = type.FullName + ".bmp";
			System.IO.Stream stream = type.Assembly.GetManifestResourceStream( fileName );

			return stream != null ? Image.FromStream( stream ) : null;
		}
		#endregion //GetWindowTypeImageImage

			#region DockablePaneNode
		private partial class DockablePaneNode : TreeNode
		{
			/// <summary>
			/// The pane this node stands for; the node's Tag may hold the hosted control instead.
			/// </summary>
			DockablePaneBase currentPane;
			
			#region DockablePaneNode

			internal DockablePaneNode( DockablePaneBase pane, string text, int imageIndex )
				: 
				base( text, imageIndex, imageIndex )
			{
				currentPane = pane;

				// Each node subscribes to its pane's SubObjectPropChanged as soon as it is
				// created.
				pane.SubObjectPropChanged += new Infragistics.Shared.SubObjectPropChangeEventHandler( this.OnDockablePaneBaseSettingChanged );
			}
			#endregion //DockablePaneNode

			#region Pane

			internal DockablePaneBase Pane 
			{ 
				get
				{
					return currentPane;
				}
			}
			#endregion //Pane

				#region Dither

			/// <summary>
			/// Returns true only for a group pane whose IsVisible is false; every other case
			/// returns false.
			/// </summary>
			internal bool Dither
			{
				get
				{
					if ( this.currentPane is DockableGroupPane && !((DockableGroupPane)this.currentPane).IsVisible )
						return true;

					if ( this.currentPane is DockableControlPane )
					{
						DockablePaneNode parentNode = this.Parent as DockablePaneNode;

						if ( null != parentNode && parentNode.Pane != this.currentPane.Parent )
							return false;
					}

					return false;
				}
			}
			#endregion //Dither
		}
		#endregion //DockablePaneNode

			#region OnAfterSelect

		private void OnAfterSelect( object sender, TreeViewEventArgs e )
		{
			// the node can be null if the tree is empty and the user must have clicked in it's client area
			TreeNode node = e.Node;
			// A node without a Tag leaves the grid's current object unchanged.
			if ( null != node && node.Tag != null )
				this.propertyGrid.SelectedObject = node.Tag;
		}
		#endregion //OnAfterSelect

			#region OnItemDrag

		private void OnItemDrag( object sender,
			System.Windows.Forms.ItemDragEventArgs e )
		{
		}
		#endregion 	//OnItemDrag

		#region UpdateResources
		private void UpdateResources( )
		{
			this.labelDocked.Text = ResourceStringLookup.GetString( "PanePropPageDockedPanesText" );
			this.toolTip.SetToolTip( this.labelDocked, ResourceStringLookup.GetString( "PanePropPageDockedPanesToolTip" ) );

			this.labelFloating.Text = ResourceStringLookup.GetString( "PanePropPageFloatingPanesText" );
			this.toolTip.SetToolTip( this.labelFloating, ResourceStringLookup.GetString( "PanePropPageFloatingPanesToolTip" ) );
		}
		#endregion //UpdateResources

		#region LoadManifestImage

		// Loads an image embedded in the assembly.
		//
		private Image LoadManifestImage( string name )
		{
			// The Type overload scopes the resource name by UltraDockManager's namespace, so name
			// is just the file name.
			System.IO.Stream stream = typeof(UltraDockManager).Module.Assembly.GetManifestResourceStream( typeof(UltraDockManager), name );
			Image image = Image.FromStream( stream );

			return image;
		}
		#endregion //LoadManifestImage

		#region Common

		#region OnApplyChanges & CancelChanges

		/// <summary>
		/// Called when the property page should ApplyChanges.
		/// </summary>
		public override void ApplyChanges()
		{
			this.Clean( );
		}

		/// <summary>
		/// Called when the property page should CancelChanges.
		/// </summary>
		public override void  CancelChanges()
		{
			base.CancelChanges( );
		}
		#endregion // OnApplyChanges & CancelChanges

		#region PropertyChangeHandlers

		private void PropChangeHandler( object sender, Infragistics.Win.PropertyChangedEventArgs e )
		{
		}

		/// <summary>
		/// Moves the PropertyChanged subscription from the previously bound manager to
		/// dockManagerCoreObject and records it in dockManager. A repeat call with the same manager
		/// returns at once, so the handler is not attached twice.
		/// </summary>
		private void BindPropChangeHandlers( )
		{
			if ( this.dockManager == this.dockManagerCoreObject )
				return;

			// Unwire the handle from the old dock manager.
			//
			if ( this.dockManager != null )
			{
				this.dockManager.PropertyChanged -= new Infragistics.Win.PropertyChangedEventHandler( this.PropChangeHandler );
			}

			// Wire the handle for the new dock manager.
			//
			if ( this.dockManagerCoreObject != null )
			{
				this.dockManagerCoreObject.PropertyChanged += new Infragistics.Win.PropertyChangedEventHandler( this.PropChangeHandler );
			}

			this.dockManager = this.dockManagerCoreObject;
		}
		#endregion //PropertyChangeHandlers

		#endregion // Common

		#endregion // Utilities

		#region PaneGroupStyle

		/// <summary>
		/// Only its member count is used, read in the constructor into count; with five members,
		/// each style row in the WindowType strip spans five images.
		/// </summary>
		private enum PaneGroupStyle
		{
			Plain = 0,
			HorizontalSplit = 1,
			VerticalSplit = 2,
			TabGroup = 3,
			SlidingGroup = 4,
		}
		#endregion // PaneGroupStyle
	}
}
