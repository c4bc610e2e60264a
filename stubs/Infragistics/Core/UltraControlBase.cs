// Stand-in for the control suite's control base class (namespace Infragistics.Win): a WinForms
// Control whose painting and mouse input go to its control UI element.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;

namespace Infragistics.Win
{
	public abstract partial class UltraControlBase : Control, IUltraControl
	{
		private static readonly object EventPropertyChanged = new object();
		private static readonly object EventMouseEnterElement = new object();
		private static readonly object EventMouseLeaveElement = new object();

		protected UltraControlBase()
		{
			this.SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.ResizeRedraw, true);
		}

		/// <summary>The root of the control's element tree.</summary>
		protected virtual ControlUIElementBase ControlUIElement { get { return null; } }

		/// <summary>The control's element tree.</summary>
		[Browsable(false)]
		public UIElement UIElement { get { return this.ControlUIElement; } }

		[Browsable(false)]
		public bool IsDrawing { get { return this.ControlUIElement != null && this.ControlUIElement.IsDrawing; } }

		public event PropertyChangedEventHandler PropertyChanged
		{
			add { this.Events.AddHandler(EventPropertyChanged, value); }
			remove { this.Events.RemoveHandler(EventPropertyChanged, value); }
		}

		public event UIElementEventHandler MouseEnterElement
		{
			add { this.Events.AddHandler(EventMouseEnterElement, value); }
			remove { this.Events.RemoveHandler(EventMouseEnterElement, value); }
		}

		public event UIElementEventHandler MouseLeaveElement
		{
			add { this.Events.AddHandler(EventMouseLeaveElement, value); }
			remove { this.Events.RemoveHandler(EventMouseLeaveElement, value); }
		}

		protected void NotifyPropChange(Enum propId) { this.NotifyPropChange(propId, null); }

		protected void NotifyPropChange(Enum propId, PropChangeInfo trigger)
		{
			this.OnPropertyChanged(new PropertyChangedEventArgs(new PropChangeInfo(this, propId, trigger)));
		}

		protected virtual void OnPropertyChanged(PropertyChangedEventArgs e)
		{
			PropertyChangedEventHandler handler = (PropertyChangedEventHandler)this.Events[EventPropertyChanged];
			if (handler != null)
				handler(this, e);
		}

		protected virtual void OnMouseEnterElement(UIElementEventArgs e)
		{
			UIElementEventHandler handler = (UIElementEventHandler)this.Events[EventMouseEnterElement];
			if (handler != null)
				handler(this, e);
		}

		protected virtual void OnMouseLeaveElement(UIElementEventArgs e)
		{
			UIElementEventHandler handler = (UIElementEventHandler)this.Events[EventMouseLeaveElement];
			if (handler != null)
				handler(this, e);
		}

		internal void RaiseMouseEnterElement(UIElementEventArgs e) { this.OnMouseEnterElement(e); }

		internal void RaiseMouseLeaveElement(UIElementEventArgs e) { this.OnMouseLeaveElement(e); }

		protected virtual bool IsPointDesignTimeActive(Point pt) { return false; }

		protected override void OnPaint(PaintEventArgs pe)
		{
			ControlUIElementBase element = this.ControlUIElement;
			if (element != null)
				element.PaintControl(pe.Graphics, pe.ClipRectangle);
			base.OnPaint(pe);
		}

		protected override void OnResize(EventArgs e)
		{
			ControlUIElementBase element = this.ControlUIElement;
			if (element != null)
			{
				element.Rect = this.ClientRectangle;
				element.DirtyChildElements();
			}
			base.OnResize(e);
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			ControlUIElementBase element = this.ControlUIElement;
			if (element != null)
				element.ControlMouseDown(e);
			base.OnMouseDown(e);
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			ControlUIElementBase element = this.ControlUIElement;
			if (element != null)
				element.ControlMouseMove(e);
			base.OnMouseMove(e);
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			ControlUIElementBase element = this.ControlUIElement;
			if (element != null)
				element.ControlMouseUp(e);
			base.OnMouseUp(e);
		}

		protected override void OnDoubleClick(EventArgs e)
		{
			ControlUIElementBase element = this.ControlUIElement;
			if (element != null)
				element.ControlDoubleClick(this.PointToClient(Control.MousePosition));
			base.OnDoubleClick(e);
		}

		protected override void OnMouseHover(EventArgs e)
		{
			ControlUIElementBase element = this.ControlUIElement;
			if (element != null)
				element.ControlMouseHover(this.PointToClient(Control.MousePosition));
			base.OnMouseHover(e);
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			ControlUIElementBase element = this.ControlUIElement;
			if (element != null)
				element.ControlMouseLeave();
			base.OnMouseLeave(e);
		}
	}
}
