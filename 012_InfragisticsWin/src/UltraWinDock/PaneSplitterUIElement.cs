			using System;
using System.Drawing;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinDock
{
	/// <summary>Represents the splitter between two DockablePaneBase objects.
	/// </summary>
	public class PaneSplitterUIElement : PaneSplitterUIElementBase
	{
		#region Member variables

		// Private member variables
		DockablePaneBase	paneBefore      = null;
		DockablePaneBase	paneAfter       = null;

		#endregion Member variables

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="PaneSplitterUIElement"/> class.
		/// </summary>
		/// <param name="parent">Parent UIElement.</param>
		/// <param name="verticalSplit">True if the UIElement is in vertical strip.</param>
		/// <param name="paneBefore">Pane before the splitter.</param>
		/// <param name="paneAfter">Pane after the splitter.</param>
		public PaneSplitterUIElement( UIElement parent, bool verticalSplit, 
			DockablePaneBase paneBefore, DockablePaneBase paneAfter ) 
			: base( parent, verticalSplit )
		{
			// Validation happens here, so a splitter is never built around null, identical or
			// differently parented panes.
			this.AssignPanes( paneBefore, paneAfter );
		}

		#endregion Constructor

		#region Public Properties

		/// <summary>Pane before the splitter.
		/// </summary>
		public DockablePaneBase PaneBefore 
		{
			get { return this.paneBefore; }
		}

		/// <summary>Pane after the splitter.
		/// </summary>
		public DockablePaneBase PaneAfter 
		{
			get { return this.paneAfter; }
		}

		/// <summary>
		/// Gets the group pane.
		/// </summary>
		/// <remarks>This is a helper property that gets the group pane from this UIElement.Context
		/// property.</remarks>
		public DockableGroupPane GroupPane
		{
			get { return this.GetContext( typeof( DockableGroupPane ) ) as DockableGroupPane; }
		}

		#endregion Public Properties

		#region Protected Overrides

		/// <summary>
		/// Returns an array of the panes associated with this splitter UIElement.
		/// </summary>
		/// <remarks>
		/// <p class="body">The returned array does not change when the splitter is moved and hence it
		/// will always contain the two panes on the ends of the particular splitter, doesn't matter
		/// where the splitter is moved.</p>
		/// </remarks>
		protected override DockablePaneBase[] Panes 
		{
			get 
			{				
				return new DockablePaneBase[] { this.PaneBefore, this.PaneAfter };
			}
		}

		#endregion Protected Overrides

		#region Private/Internal Methods

		// ContextSensitive: Only DockableGroupPane groups the child panes. So the panes
		//					 argument should be descendants of DockableGroupPane.
		//
		internal void AssignPanes( DockablePaneBase paneBefore, DockablePaneBase paneAfter )		
		{
			// Both panes are checked before either field is set, so a failed assignment leaves the
			// previous pair untouched.
			if ( null == paneBefore || null == paneAfter )
				throw new ArgumentNullException( Infragistics.Shared.ResourceStringLookup.GetString("LE_V2_Exception_39") );

			if ( paneBefore == paneAfter )
				throw new ArgumentException( Infragistics.Shared.ResourceStringLookup.GetString("LE_V2_Exception_40") );

			// Only siblings of one group can share a splitter.
			if ( paneBefore.Parent != paneAfter.Parent )
				throw new NotSupportedException( Infragistics.Shared.ResourceStringLookup.GetString("LE_V2_Exception_41") );			
			
			this.paneAfter  = paneAfter;			
			this.paneBefore = paneBefore;			
		}

		#endregion Private/Internal Methods

		#region Public Overrides

		/// <summary>
		/// Returns the adjustment range that this element supports. Also the rectangles that
		/// define the 2 adjustment bars are returned via the UIElementAdjustmentRangeParams parameter.
		/// </summary>
		/// <param name="point">Point relative to the container of this element. Mouse cursor position is typically passed in.</param>
		/// <param name="range">Out parameter of UIElementAdjustmentRangeParams.</param>
		public override void GetAdjustmentRange( Point point, out UIElementAdjustmentRangeParams range )
		{
			// The base fills the range first; only the bar size and the deltas along the split
			// axis are replaced here.
			base.GetAdjustmentRange( point, out range );

			// No null check: this method assumes the splitter always sits inside a group pane,
			// unlike ApplyAdjustment and Adjustable.
			DockableGroupPane groupPane = this.GroupPane;

			int before, after; 
			// before and after are the largest moves toward each pane, used as the left/right or
			// up/down limits.
			groupPane.CalculateSplitBounds( this.PaneBefore, this.PaneAfter, out before, out after );

			if ( this.IsVerticalSplitterBar )
			{
				range.leftRightAdjustmentBar.Width	= this.Rect.Width;
				range.maxDeltaLeft					= before;
				range.maxDeltaRight					= after;
			}
			else
			{
				range.upDownAdjustmentBar.Height	= this.Rect.Height;
				range.maxDeltaUp					= before;
				range.maxDeltaDown					= after;
			}		
		}

		/// <summary>
		///  The UIElement should move itself by the delta passed.
		/// </summary>
		/// <param name="delta">Point representing the change in both x and y values.</param>
		public override void ApplyAdjustment( Point delta )
		{
			DockableGroupPane groupPane = this.GroupPane;

			if ( null == groupPane )
				return;

			// Call the DockableGroupPane.SplitterBarMoved method
			// 
			groupPane.SplitterBarMoved( this.PaneBefore, this.PaneAfter, delta );

			base.ApplyAdjustment( delta );

			// dirty the child elements so they'll get recreated and reflect the changes
			// just made
			//
			if ( null != this.ControlElement )
				this.ControlElement.DirtyChildElements( );

		}

		/// <summary>
		/// Indicates whether the element is adjustable
		/// </summary>
		public override bool Adjustable 
		{
			get 
			{
				DockableGroupPane groupPane = this.GroupPane;

				if ( null == groupPane )
					return false;

				// Take minimized and maximized state into account when determining whether
				// the splitter is adjustable.
				//
				if ( this.PaneAfter.MinimizedResolved || this.PaneAfter.MaximizedResolved 
					|| this.PaneBefore.MinimizedResolved|| this.PaneBefore.MaximizedResolved )
					return false;

				// Only an explicit False blocks resizing; Default and True both defer to the base.
				if ( ( DefaultableBoolean.False == this.PaneBefore.SettingsResolved.AllowResize )
					|| ( DefaultableBoolean.False == this.PaneAfter.SettingsResolved.AllowResize ) )
				{
					return false;
				}

				return base.Adjustable;
			}
		}
		
		/// <summary>
		/// Called when the splitter is double clicked. Raises the DoubleClickSplitterBar event
		/// of the dock manager for the panes on both sides of the splitter.
		/// </summary>
		/// <param name="adjustableArea">True if double click was called from the adjustable area of the element.</param>
		protected override void OnDoubleClick( bool adjustableArea )
		{
			DockableGroupPane groupPane = this.GroupPane;
			if ( null != groupPane && null != groupPane.Manager )
			{
				// Both panes are passed, in before/after order.
				PanesEventArgs e = new PanesEventArgs( new DockablePaneBase[] { this.PaneBefore, this.PaneAfter } );
				groupPane.Manager.RaiseDockManagerEvent( DockManagerEventIds.DoubleClickSplitterBar, e );
			}

			// The event is raised before the base handler runs.
			base.OnDoubleClick( adjustableArea );
		}


		#endregion Public Override
	}
}
