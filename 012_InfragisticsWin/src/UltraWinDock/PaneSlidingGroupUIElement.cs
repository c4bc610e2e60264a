			using System;
using System.Windows.Forms;
using System.Globalization;

namespace Infragistics.Win.UltraWinDock
{
	/// <summary>
	/// UIElement used for DockablePane SlidingGroups
	/// </summary>
	public class PaneSlidingGroupUIElement : Infragistics.Win.ImageAndTextButtonUIElement
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="PaneSlidingGroupUIElement"/> class.
		/// </summary>
		/// <param name="parent">Parent UIElement</param>
		public PaneSlidingGroupUIElement( Infragistics.Win.UIElement parent ) : base( parent )
		{
			// Rendered-character tracking lets OnMouseHover tell when the button text is
			// truncated, so the full text is offered as a tooltip only then.
			this.ImageAndTextElement.TextElement.TrackCharactersRendered = true;
		}

		/// <summary>
		/// Called when the element wants to be notified when the mouse hovers.
		/// </summary>
		protected override bool WantsMouseHoverNotification
		{
			get
			{
				return true;
			}
		}

		/// <summary>
		/// Gets the pane associated with this element.
		/// </summary>
		public DockablePaneBase Pane
		{
			get
			{
				// Get the pane by looking up the UIElement
				return this.GetContext( typeof( DockablePaneBase ), true ) as DockablePaneBase;
			}
		}	

		private UltraDockManager DockManager
		{
			get
			{
				return this.ControlElement.UltraControl as UltraDockManager;
			}
		}

		/// <summary>
		/// Specifies what border style to use for the button.
		/// </summary>
		public override Infragistics.Win.UIElementButtonStyle ButtonStyle
		{
			get
			{
				// Falls back to the base style whenever the pane or its parent group settings
				// cannot be resolved.
				DockablePaneBase pane	= this.Pane;
				if ( null == pane )
					return base.ButtonStyle;

				GroupSettingsResolved groupSettings	= pane.ParentGroupSettingsResolved;
				if ( null == groupSettings )
					return base.ButtonStyle;

				return groupSettings.SlidingGroupButtonStyle;
			}
		}

		/// <summary>
		/// Called when the UIElement is hit in the middle of the mouse hover.
		/// Derived classes can provide actions for this event.
		/// </summary>
		protected override void OnMouseHover()
		{
			UltraDockManager dockManager = this.DockManager;
			
			DockablePaneBase thisPane = this.Pane;

			if ( null != dockManager && null != thisPane )
			{
				// Determine the tooltip caption
				//
				string text = thisPane.ToolTipCaption;
				// With no tooltip caption set, the element's own text is used only when fewer
				// characters were drawn than the text holds; otherwise text stays empty or null.
				if ( null == text || 0 == text.Length ) 
				{
					TextUIElementBase textElement = ImageAndTextElement.TextElement;
					if ( null != textElement.Text && textElement.Text.Length > textElement.CharactersRendered )
						text = textElement.Text;
				}

				// Have the dock manager show the tooltip for this element.
				//
				dockManager.ShowPaneToolTip( this, text, false );
			}

			base.OnMouseHover();
		}
	
		/// <summary>
		/// Resolves the appearance properties of the element.
		/// </summary>
		protected override void InitAppearance( ref Infragistics.Win.AppearanceData appearance, ref Infragistics.Win.AppearancePropFlags requestedProps )
		{
			DockablePaneBase thisPane = this.Pane;
			if ( null != thisPane )
			{
				// Keep the element's text in sync with the pane's text.
				//
				if ( string.Compare( thisPane.Text, this.Text, false, CultureInfo.CurrentCulture ) != 0 )
					this.Text = thisPane.Text;

				thisPane.SettingsResolved.MergeSlidingGroupAppearance( ref appearance, ref requestedProps );
			}

			base.InitAppearance( ref appearance, ref requestedProps );
		}

		/// <summary>
		/// The OnClick method is called when the element is clicked and
		/// the leftbutton is down and the mouse is still over the element 
		/// (the confirm method returned true and the mouse is still down).  As 
		/// a default the onclick will set the button state 
		/// to selected or not selected according to the CheckOnClick property 
		/// (provided the button has CheckOnClick button style.  If the button is a 
		/// radio button the Onclick will also uncheck the other radio buttons.
		/// Elements that override this method can also set the error state, type, 
		/// and message using the parameters provided.
		/// </summary> 
		protected override void OnClick()
		{
			// Only a left-button click selects the pane; other buttons fall through to the base
			// behavior unchanged.
			if ( this.leftButtonDown )
			{
				DockablePaneBase thisPane = this.Pane;
				if ( null != thisPane )
				{
					thisPane.IsSelectedTab = true;
					
					// Only control panes can be activated; other pane kinds are just made the
					// selected tab.
					DockableControlPane cpane = thisPane as DockableControlPane;
					if ( null != cpane )
						cpane.Activate( );
				}
			}

			base.OnClick();
		}

		/// <summary>
		/// Returns true if the element with the state, type, and message provided
		/// can be clicked
		/// </summary>
		/// 
		protected override bool CanClickButton
		{
			get
			{
				DockablePaneBase thisPane = this.Pane;

				// A button is clickable only when its pane has a parent with at least one visible
				// sibling pane.
				return null != thisPane 
					&& null != thisPane.Parent 
					&& thisPane.Parent.Panes.GetVisibleCount( ) > 1;
			}		
		}

		/// <summary>
		/// The OnDoubleClick method is called when the element is Double clicked and
		/// the leftbutton is down and the mouse is still over the element.  As 
		/// a default the onDoubleclick opens the editor.
		/// The adjustableArea parameter defines if the element is being double clicked 
		/// in the adjustable area of the button.  Elements that override this method can 
		/// also set the error state, type, and message using the parameters provided.
		/// </summary>
		/// <param name="adjustableArea">True if the OnDoubleClick was called from the adjustable area of the element.</param>
		protected override void OnDoubleClick(bool adjustableArea)
		{
			// The base handler runs first, so the toggle below happens after any default
			// double-click processing.
			base.OnDoubleClick( adjustableArea );

			DockablePaneBase thisPane = this.Pane;
			// The left-button check matches OnClick, so other buttons never toggle the docked
			// state.
			if ( null == thisPane || !this.leftButtonDown )
				return;

			if ( thisPane.SettingsResolved.DoubleClickAction == PaneDoubleClickAction.ToggleDockedState )
				thisPane.ToggleDockState( );
		}


		/// <summary>
		/// Called by the UltraDockManager when the mouse is down. 
		/// If the mouse down should be processed by us (the left button is down for example) 
		/// we should return true. If returns false then the ultra dock manager will 
		/// pass the mouse down to other elements. Elements should also set the state to its UIElement info if they
		/// handled the message by calling Override's SetUIElementState method. Overrides
		/// of this method can also change the error state, message, or type when appropriate.
		/// </summary>
		/// <param name="e">MouseEventArgs with the information of the mouse event.</param>
		/// <param name="adjustableArea">True if mouse down was called from the adjustable area of the element.</param>
		/// <param name="captureMouseForElement">Out parameter that this method sets to the element to capture mouse for.</param>
		/// <returns>True if the MouseEventArgs was handled by this element.</returns>
		protected override bool OnMouseDown( System.Windows.Forms.MouseEventArgs e, bool adjustableArea, ref Infragistics.Win.UIElement captureMouseForElement )
		{
			// Start the drag operation using the DockingUIManager if left button was pressed.
			//
			if ( ( int ) MouseButtons.Left == ( ( int ) e.Button & ( int ) MouseButtons.Left ) )
			{
				// Unpinned panes with a clickable button skip the drag and keep the default button
				// press; every other left press tries to start a drag.
				DockablePaneBase pane = this.Pane;

				// When the button can be pushed, use the default button behavior.
				//
				if ( null == pane || !this.CanClickButton || !pane.IsUnpinned )
				{
					// Start the drag operation using the DockingUIManager.
					//
					if ( this.DockManager.DragManager.StartDrag( this, e ) )
						return true;
				}
			}

			// Also reached when the drag manager declines the drag.
			return base.OnMouseDown( e, adjustableArea, ref captureMouseForElement );
		}
	}
}
