namespace Infragistics.Win.UltraWinDock.Design
{
	using System;
	using System.ComponentModel;
	using System.ComponentModel.Design;
	using System.ComponentModel.Design.Serialization;
	using System.Drawing;
	using System.Windows.Forms;
	using System.Windows.Forms.Design;
	using Infragistics.Win;

	/// <summary>
	/// Base class of the designers of the controls the dock manager places on the form.
	/// </summary>
	public class DockableControlDesignerBase : ControlDesigner
	{
		public DockableControlDesignerBase()
		{
		}

		/// <summary>The dock manager of the designed control.</summary>
		protected UltraDockManager DockManager
		{
			get
			{
				DockControlBase control = this.Control as DockControlBase;
				return control == null ? null : control.Owner;
			}
		}

		/// <summary>Whether the designed control comes from an inherited form or control.</summary>
		internal bool IsInheritedControl
		{
			get { return this.InheritanceAttribute != InheritanceAttribute.NotInherited; }
		}

		/// <summary>Whether the point over the element takes mouse input at design time.</summary>
		protected virtual bool IsPointActive( UIElement element, Point pt )
		{
			return false;
		}

		protected override bool GetHitTest( Point point )
		{
			UltraControlBase control = this.Control as UltraControlBase;
			if ( control == null || control.UIElement == null )
				return false;
			Point pt = control.PointToClient( point );
			UIElement element = control.UIElement.ElementFromPoint( pt );
			return element != null && this.IsPointActive( element, pt );
		}
	}

	/// <summary>
	/// The designer of the dock manager: keeps the designer's selection in step while panes are removed.
	/// </summary>
	public class UltraDockManagerDesigner : ComponentDesigner
	{
		private DockablePaneBase removingPane = null;

		/// <summary>A pane is about to be removed.</summary>
		internal void OnRemovingPane( DockablePaneBase pane )
		{
			this.removingPane = pane;
		}

		/// <summary>The pane being removed is gone.</summary>
		internal void OnRemovedPane()
		{
			this.removingPane = null;
		}
	}

	/// <summary>Writes the dock manager into the designer's generated code.</summary>
	public class DockManagerSerializer : CodeDomSerializer
	{
		private CodeDomSerializer BaseSerializer( IDesignerSerializationManager manager )
		{
			return (CodeDomSerializer)manager.GetSerializer( typeof( Component ), typeof( CodeDomSerializer ) );
		}

		public override object Deserialize( IDesignerSerializationManager manager, object codeObject )
		{
			return this.BaseSerializer( manager ).Deserialize( manager, codeObject );
		}

		public override object Serialize( IDesignerSerializationManager manager, object value )
		{
			return this.BaseSerializer( manager ).Serialize( manager, value );
		}
	}

	/// <summary>The property grid tab that lists the dock manager's control panes.</summary>
	public class ControlPanePropertyTab : PropertyTab
	{
		public override string TabName
		{
			get { return "Control Panes"; }
		}

		public override PropertyDescriptorCollection GetProperties( object component, Attribute[] attributes )
		{
			UltraDockManager manager = component as UltraDockManager;
			return TypeDescriptor.GetProperties( manager == null ? component : manager.ControlPanes, attributes );
		}
	}

	/// <summary>Names the control in the designer.</summary>
	[AttributeUsage(AttributeTargets.Class)]
	public sealed class ControlNameAttribute : Attribute
	{
		public ControlNameAttribute( string name )
		{
			this.Name = name;
		}

		public string Name { get; private set; }
	}
}
