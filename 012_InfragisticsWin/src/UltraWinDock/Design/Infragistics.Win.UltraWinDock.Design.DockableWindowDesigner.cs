namespace Infragistics.Win.UltraWinDock.Design
{
	#region Using directives

	using System;
	using System.ComponentModel;
	using System.Drawing;
	using System.Drawing.Design;
	using System.ComponentModel.Design;
	using System.Windows.Forms.Design;
	using System.Windows.Forms;

	using Infragistics.Win;

	#endregion Using directives

	/// <summary>
	/// Designer for a DockableWindow control.
	/// </summary>
	public class DockableWindowDesigner : DockableControlDesignerBase
	{
		#region Constructors
				
		/// <summary>
		/// Constructor
		/// </summary>
		public DockableWindowDesigner() : base()
		{
		}

		#endregion Constructors
				
		#region Base Class Overrides

		#region IsPointActive
		/// <summary>
		/// This method is called during design time to determine whether a given 
		/// other point is an active area or not.
		/// </summary>
		/// <param name="element">The element which is the focused element</param>
		/// <param name="pt">The point to test.</param>
		/// <returns>True if the point is on an active element; False otherwise.</returns>
		protected override bool IsPointActive(UIElement element, Point pt)
		{
			// Only the splitters, sliding group and caption areas react to the mouse at design
			// time; a click anywhere else falls through to the designer for selection and
			// dragging.
			if (element is PaneSplitterUIElement ||
				element.GetAncestor(typeof(PaneSlidingGroupUIElement)) != null ||
				element.GetAncestor(typeof(PaneCaptionUIElement)) != null)
				return true;

			return false;
		}
		#endregion //IsPointActive

		#region CanBeParentedTo
		/// <summary>
		/// Determines whether or not the control associated with the designer 
		/// can be parented to the control associated with the <see cref="IDesigner">IDesigner</see> that is 
		/// passed into the method.
		/// </summary>
		/// <param name="parentDesigner">The designer to test as the parent designer.</param>
		/// <returns>true if the control associated with the designer can be parented to the control 
		/// associated with the <see cref="IDesigner">IDesigner</see> that is passed into the method; otherwise, false.</returns>
		public override bool CanBeParentedTo(IDesigner parentDesigner)
		{
			// A null parent designer is left to the base rule; any other parent must be a docking
			// area or an auto-hide control.
			if (parentDesigner != null)
			{
				Control parentControl = parentDesigner.Component as Control;
				return parentControl is WindowDockingArea || parentControl is AutoHideControl;
			}
			return base.CanBeParentedTo(parentDesigner);
		}
		#endregion //CanBeParentedTo

		#region Initialize
		/// <summary>
		/// Initialization method, called after constructor.
		/// </summary>
		/// <param name="component">Associated component for designer.</param>
		public override void Initialize(IComponent component)
		{
			base.Initialize (component);

			// The handler is removed in Dispose, so the designer keeps no subscription on the
			// control after it goes away.
			this.Control.ControlRemoved += new ControlEventHandler(this.OnControlRemoved);
		}
		#endregion //Initialize
		#endregion Base Class Overrides

		#region Methods

		#region OnControlRemoved
		/// <summary>
		/// Removes the pane from the manager when its control is taken out of this window in the
		/// designer, but only when the removal is a real user deletion.
		/// </summary>
		private void OnControlRemoved(object sender, ControlEventArgs e)
		{
			DockableControlPane pane = this.Pane;

			// make sure we remove the pane from the manager.

			if ( pane != null 
				&& !pane.IsBeingRepositioned 
				&& pane.Manager is UltraDockManager 
				&& ((UltraDockManager)pane.Manager).IsDesignMode
                && !((UltraDockManager)pane.Manager).IsDisposing
                && !((UltraDockManager)pane.Manager).IsUnhooking
                && !(pane.Manager).InitializingComponent
				&& pane.Container == this.Control 
				&& pane.Control == e.Control 
				&& !e.Control.Disposing )
			{
				IDesignerHost dh = this.DesignerHost;

				UltraDockManagerDesigner udmd = null;

				UltraDockManager manager = this.DockManager;

				if ( dh != null )
				{
					udmd = dh.GetDesigner( manager ) as UltraDockManagerDesigner;

					// The sequence to delete a ControlPane is expensive as it shuffles around a lot of our internal
					// arrays. Some of the methods that are called are very important and are needed normally when a
					// ControlPane is removed, but in this case, it is caused by the ControlUIElement/Control being removed,
					// which happens when the parent pane is removed. If that is happening, then there is no point in 
					// making these other method calls, so check this case and return.
					if ( dh.InTransaction && dh.TransactionDescription == String.Empty )
						return;
				}

				// The manager designer is told before and after the removal, so both calls run as
				// a pair around it.
				if ( udmd != null )
				{
					udmd.OnRemovingPane( pane );
				}

				manager.ControlPanes.Remove( pane );

				// Once the pane is gone a dock area may be left empty, so empty areas are pruned
				// right away.
				manager.PruneDockAreas();

				if ( udmd != null )
				{
					udmd.OnRemovedPane();
				}
			}

		}
		#endregion //OnControlRemoved

		#endregion //Methods

		#region Properties

		#region DesignerHost
		private IDesignerHost DesignerHost
		{
			get
			{
				return this.GetService(typeof(IDesignerHost)) as IDesignerHost;
			}
		}
		#endregion //DesignerHost

		#region Pane
		private DockableControlPane Pane
		{
			get
			{
			    DockableWindow window = this.Control as DockableWindow;
			
			    return window != null ? window.Pane : null;
			}
		}
		#endregion //Pane

		#endregion //Properties

		#region Dispose
		/// <summary>
		/// Releases all resources used by the designer.
		/// </summary>
		/// <param name="disposing">True to release managed resources.</param>
		protected override void Dispose(bool disposing)
		{
			// The delegate is built anew here, and removal still works because delegates compare
			// equal by target and method.
			if (disposing)
				this.Control.ControlRemoved -= new ControlEventHandler(this.OnControlRemoved);

			base.Dispose(disposing);
		}

		#endregion //Dispose		
    }

}
