namespace Infragistics.Win.UltraWinDock
{
	using System.Drawing;
	using System.Windows.Forms;
	using System.ComponentModel;
	using System.Drawing.Design;

	using Infragistics.Win;
	using Infragistics.Win.UltraWinDock.Design;
	using Infragistics.Shared;

	/// <summary>
	/// Represents the UI for a control which can be used floating or within a <see cref="Pane"/> instance.
	/// </summary>
	/// <seealso cref="Pane"/>
	/// <seealso cref="DockableWindow.Pane"/>
	/// <seealso cref="UltraDockManager.ControlPanes"/>
	/// <seealso cref="Control.Controls"/>
	/// <seealso cref="DockableWindowUIElement"/>
	/// <seealso cref="UltraDockManager"/>
	[ DesignerAttribute( typeof( DockableWindowDesigner ), typeof (System.ComponentModel.Design.IDesigner)) ]
	[ ToolboxItem(false) ]
	public class DockableWindow : DockControlBase
	{
		#region Private Members

		private DockableWindowUIElement dockableWindowUIElement	= null;

		private DockableControlPane  controlPane = null;

		// Need to save the pane id/name and use it when resolving the serialization.
		//
		private string paneId = null;
		
		#endregion //Private Members
		
		#region Constructor

		/// <summary>
		/// Creates a new instance of DockableWindow.
		/// </summary>
		public DockableWindow() : base( )
		{
			// The dockable window itself should not be selectable.
			//
			this.SetStyle( ControlStyles.Selectable, false );
			// SetStyle alone does not refresh the native window styles; UpdateStyles applies the
			// change.
			this.UpdateStyles();
		}
		#endregion  Constructor

		#region PaneId

		// Need to save the pane id/name and use it when resolving the serialization.
		//
		internal string PaneId
		{
			get
			{
				return this.paneId;
			}
			set
			{
				this.paneId = value;
			}
		}
		#endregion //PaneId

		#region Pane

		/// <summary>
		/// Returns the associated <see cref="DockableControlPane"/> object.
		/// </summary>
		[ DescriptionLocalized( "LD_DockableWindow_P_Pane" ) ]
		[ EditorBrowsable( EditorBrowsableState.Advanced ) ]
		public DockableControlPane Pane
		{
			get
			{
				return this.ControlPane;				
			}
		}

		// Added ControlPane property/setter so we can set the property internally
		// after deserialization.
		//
		internal DockableControlPane ControlPane
		{
			get
			{
				return this.controlPane;
			}
			set
			{
				// Assigning the same pane again returns early, which keeps the change handler from
				// being attached a second time.
				if ( this.controlPane == value )
					return;

				// The handler is unhooked from the old pane before the field changes, so the old
				// pane stops notifying this window.
				if ( this.controlPane != null )
					this.controlPane.SubObjectPropChanged -= this.SubObjectPropChangeHandler;

				this.controlPane = value;

				// If the pane is null then set the paneId to null so when we serialize it,
				// it doesn't reference any panes.
				//
				if ( null == value )
					this.paneId = null;
				else
					this.paneId = this.controlPane.InternalIdString;

				if ( this.ControlPane != null )
					this.controlPane.SubObjectPropChanged += this.SubObjectPropChangeHandler;

				// An element that already exists gets the new pane as its context; an element
				// created later gets it in ControlUIElement.
				if ( this.dockableWindowUIElement != null )
					this.dockableWindowUIElement.SetPrimaryContext( this.controlPane );
			}
		}
		#endregion //Pane

		#region ControlUIElement

		/// <summary>
		/// Returns the associated <see cref="DockableWindowUIElement"/> object which is used to measure and render the object.
		/// </summary>
		protected override ControlUIElementBase ControlUIElement
		{
			get
			{
				// The element is created lazily and only once an owner exists; until then this
				// returns null.
				if ( this.dockableWindowUIElement == null && this.Owner != null )
				{
					this.dockableWindowUIElement = new DockableWindowUIElement(this, this.Owner as UltraDockManager );

					// Set the dockable window's pane on the newly created DockableWindowUIElement.
					//
					this.dockableWindowUIElement.SetPrimaryContext( this.ControlPane );
				}

				return this.dockableWindowUIElement;
			}
		}
		#endregion //ControlUIElement

		#region DisplayRectangle

		/// <summary>
		/// Returns the rectangular client area of the control. If the associated <see cref="Pane"/> has
		/// a <see cref="Margins"/> object, then the DisplayRectangle will be inset by the same values.
		/// </summary>
		public override System.Drawing.Rectangle DisplayRectangle
		{
			get
			{
				System.Drawing.Rectangle bounds = base.DisplayRectangle;
				
				// Factor in the margins that are provided in the Pane.
				//
				if ( this.Pane != null )
				{
					Margins margins = this.Pane.ContentsMargins;

					// With a 100x80 area and margins of 2 left, 3 right, 4 top and 5 bottom, the
					// result is X+2, Y+4, 95x71. Large margins can make the width or height
					// negative.
					bounds.X += margins.Left;
					bounds.Width -= margins.Left + margins.Right;
					bounds.Y += margins.Top;
					bounds.Height -= margins.Top + margins.Bottom;
				}

				return bounds;
			}
		}
		#endregion // DisplayRectangle

		#region OnPropertyChanged

		/// <summary>
		/// Dirties the child elements when a property of a sub object has changed.
		/// </summary>
		/// <param name="propChange">Information about the property change.</param>
		protected override void OnSubObjectPropChanged( PropChangeInfo propChange )
		{
			// The property getter may create the element, so it is read rather than the field; it
			// is still null when there is no owner.
			if ( this.ControlUIElement != null )
				this.ControlUIElement.DirtyChildElements( true );
		}
		#endregion //OnPropertyChanged

		#region OnLayout

		/// <summary>
		/// Suppresses the default layout logic.
		/// </summary>
		/// <param name="levent"></param>
		protected override void OnLayout(LayoutEventArgs levent)
		{
		}
		#endregion // OnLayout
	}
}
