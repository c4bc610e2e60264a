// Stand-in for the control suite's UI element tree (namespace Infragistics.Win): each element has
// a rectangle, child elements that it positions, an appearance it resolves, draws itself with
// GDI+ and receives the mouse messages that its control routes to it.
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;

namespace Infragistics.Win
{
	public partial class UIElementsCollection : IEnumerable
	{
		private readonly ArrayList list = new ArrayList();

		public int Count { get { return this.list.Count; } }

		public UIElement this[int index]
		{
			get { return (UIElement)this.list[index]; }
			set { this.list[index] = value; }
		}

		public void Add(UIElement element)
		{
			this.list.Add(element);
		}

		public void Clear() { this.list.Clear(); }

		public IEnumerator GetEnumerator() { return this.list.GetEnumerator(); }
	}

	public partial class UIElementEventArgs : EventArgs
	{
		public UIElementEventArgs(UIElement element) { this.Element = element; }

		public UIElement Element { get; private set; }
	}

	public delegate void UIElementEventHandler(object sender, UIElementEventArgs e);

	/// <summary>The range that an adjustable element may be dragged over.</summary>
	public partial struct UIElementAdjustmentRangeParams
	{
		public Rectangle leftRightAdjustmentBar;
		public Rectangle upDownAdjustmentBar;
		public int maxDeltaLeft;
		public int maxDeltaRight;
		public int maxDeltaUp;
		public int maxDeltaDown;
	}

	/// <summary>What an element draws with: the graphics, the area to redraw and its resolved appearance.</summary>
	public partial struct UIElementDrawParams
	{
		public Graphics Graphics;
		public Rectangle InvalidRect;
		public AppearanceData AppearanceData;
		public UIElement Element;
		public Font Font;

		public SolidBrush CreateSolidBrush(Color color) { return new SolidBrush(color); }

		public Pen GetPen(DrawCache.PenType penType, Color color)
		{
			Pen pen = new Pen(color);
			if (penType == DrawCache.PenType.Dotted || penType == DrawCache.PenType.ActiveCellTracker)
				pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot;
			return pen;
		}

		public Color GetAlphaBlendColor(Color color) { return color; }
	}

	public abstract partial class UIElement : DisposableObject
	{
		private UIElement parent;
		private Rectangle rect;
		private object primaryContext;
		private bool childElementsDirty = true;

		/// <summary>Child elements; set to null to rebuild them in PositionChildElements.</summary>
		protected UIElementsCollection childElementsCollection;

		protected UIElement(UIElement parent)
		{
			this.parent = parent;
		}

		public UIElement Parent { get { return this.parent; } }

		public virtual Rectangle Rect
		{
			get { return this.rect; }
			set
			{
				if (this.rect == value)
					return;
				this.rect = value;
				this.childElementsDirty = true;
			}
		}

		public object PrimaryContext
		{
			get { return this.primaryContext; }
			set { this.primaryContext = value; }
		}

		public UIElementsCollection ChildElements
		{
			get
			{
				if (this.childElementsCollection == null)
					this.childElementsCollection = new UIElementsCollection();
				return this.childElementsCollection;
			}
		}

		public virtual ControlUIElementBase ControlElement
		{
			get { return this.parent == null ? this as ControlUIElementBase : this.parent.ControlElement; }
		}

		public virtual Control Control
		{
			get
			{
				ControlUIElementBase controlElement = this.ControlElement;
				return controlElement == null ? null : controlElement.Control;
			}
		}

		public virtual UIElementBorderStyle BorderStyle { get { return UIElementBorderStyle.None; } }

		public virtual Border3DSide BorderSides { get { return Border3DSide.All; } }

		public virtual bool Enabled
		{
			get
			{
				if (this.parent != null)
					return this.parent.Enabled;
				Control control = this.Control;
				return control == null || control.Enabled;
			}
		}

		public virtual Cursor Cursor { get { return null; } }

		public virtual bool Adjustable { get { return false; } }

		protected virtual bool ClipChildren { get { return false; } }

		protected virtual bool WantsMouseHoverNotification { get { return false; } }

		/// <summary>The width of the border drawn for a style.</summary>
		public static int BorderWidth(UIElementBorderStyle style)
		{
			switch (style)
			{
				case UIElementBorderStyle.None:
				case UIElementBorderStyle.Default:
					return 0;
				case UIElementBorderStyle.Inset:
				case UIElementBorderStyle.Raised:
				case UIElementBorderStyle.Etched:
					return 2;
				default:
					return 1;
			}
		}

		public Rectangle RectInsideBorders
		{
			get
			{
				Rectangle inside = this.Rect;
				int width = BorderWidth(this.BorderStyle);
				Border3DSide sides = this.BorderSides;
				if ((sides & Border3DSide.Left) != 0) { inside.X += width; inside.Width -= width; }
				if ((sides & Border3DSide.Top) != 0) { inside.Y += width; inside.Height -= width; }
				if ((sides & Border3DSide.Right) != 0) inside.Width -= width;
				if ((sides & Border3DSide.Bottom) != 0) inside.Height -= width;
				return inside;
			}
		}

		public virtual object GetContext(Type type, bool checkParentElementContexts)
		{
			for (UIElement element = this; element != null; element = checkParentElementContexts ? element.parent : null)
			{
				object context = element.primaryContext;
				if (context != null && (type == null || type.IsInstanceOfType(context)))
					return context;
			}
			return null;
		}

		public object GetContext(Type type) { return this.GetContext(type, true); }

		public object GetContext() { return this.primaryContext; }

		public UIElement GetAncestor(Type type)
		{
			for (UIElement element = this.parent; element != null; element = element.parent)
				if (type.IsInstanceOfType(element))
					return element;
			return null;
		}

		public UIElement GetDescendant(Type type) { return this.GetDescendant(type, null); }

		public UIElement GetDescendant(Type type, object context)
		{
			this.VerifyChildElements();
			if (this.childElementsCollection == null)
				return null;
			foreach (UIElement child in this.childElementsCollection)
			{
				if (child == null)
					continue;
				if (type.IsInstanceOfType(child) && (context == null || child.primaryContext == context))
					return child;
				UIElement found = child.GetDescendant(type, context);
				if (found != null)
					return found;
			}
			return null;
		}

		/// <summary>Takes the first element of the type out of a collection (leaving null in its place).</summary>
		public static UIElement ExtractExistingElement(UIElementsCollection elements, Type type, bool ignoreContext)
		{
			if (elements == null)
				return null;
			for (int i = 0; i < elements.Count; i++)
			{
				UIElement element = elements[i];
				if (element != null && element.GetType() == type && !element.Disposed)
				{
					elements[i] = null;
					return element;
				}
			}
			return null;
		}

		public virtual bool Contains(Point point) { return this.Rect.Contains(point); }

		/// <summary>The deepest element at the point; with ignoreDisabled, the deepest enabled one.</summary>
		public UIElement ElementFromPoint(Point point, bool ignoreDisabled)
		{
			UIElement element = this.ElementFromPoint(point);
			while (ignoreDisabled && element != null && !element.Enabled)
				element = element.parent;
			return element;
		}

		/// <summary>The deepest element at the point.</summary>
		public UIElement ElementFromPoint(Point point)
		{
			if (!this.Contains(point))
				return null;
			this.VerifyChildElements();
			if (this.childElementsCollection != null)
				for (int i = this.childElementsCollection.Count - 1; i >= 0; i--)
				{
					UIElement child = this.childElementsCollection[i];
					UIElement found = child == null ? null : child.ElementFromPoint(point);
					if (found != null)
						return found;
				}
			return this;
		}

		public void DirtyChildElements()
		{
			this.childElementsDirty = true;
			this.Invalidate();
		}

		public void VerifyChildElements()
		{
			if (!this.childElementsDirty)
				return;
			this.childElementsDirty = false;
			this.PositionChildElements();
		}

		protected virtual void PositionChildElements() { }

		public void Invalidate()
		{
			Control control = this.Control;
			if (control != null && !control.IsDisposed)
				control.Invalidate(this.Rect);
		}

		protected override void OnDispose()
		{
			if (this.childElementsCollection != null)
				foreach (UIElement child in this.childElementsCollection)
					if (child != null && child.parent == this)
						child.Dispose();
		}

		#region Appearance and drawing

		/// <summary>Fills in the requested appearance properties; by default from the parent element.</summary>
		protected virtual void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			if (this.parent != null)
				this.parent.InitAppearance(ref appearance, ref requestedProps);
		}

		public void ResolveAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			this.InitAppearance(ref appearance, ref requestedProps);
		}

		/// <summary>Whether this element fills its own background.</summary>
		protected virtual bool DrawsBackColor { get { return true; } }

		/// <summary>Whether the element's control is being drawn just now.</summary>
		public bool IsDrawing
		{
			get
			{
				ControlUIElementBase controlElement = this.ControlElement;
				return controlElement != null && controlElement.drawing;
			}
		}

		/// <summary>Draws the element and its children into the graphics.</summary>
		public virtual void Draw(Graphics graphics, Rectangle invalidRectangle, bool doubleBuffer, AlphaBlendMode alphaBlendMode)
		{
			this.VerifyChildElements();
			Rectangle bounds = this.Rect;
			if (bounds.Width <= 0 || bounds.Height <= 0 || !bounds.IntersectsWith(invalidRectangle))
				return;

			UIElementDrawParams drawParams = new UIElementDrawParams();
			drawParams.Graphics = graphics;
			drawParams.InvalidRect = Rectangle.Intersect(bounds, invalidRectangle);
			drawParams.Element = this;
			AppearancePropFlags requested = AppearancePropFlags.AllRenderingRelated;
			this.InitAppearance(ref drawParams.AppearanceData, ref requested);
			Control control = this.Control;
			Font baseFont = control == null ? Control.DefaultFont : control.Font;
			drawParams.Font = drawParams.AppearanceData.FontData.CreateFont(baseFont);
			try
			{
				this.DrawSelfAndChildren(ref drawParams, invalidRectangle, doubleBuffer, alphaBlendMode);
			}
			finally
			{
				if (drawParams.Font != baseFont)
					drawParams.Font.Dispose();
			}
		}

		private void DrawSelfAndChildren(ref UIElementDrawParams drawParams, Rectangle invalidRectangle, bool doubleBuffer, AlphaBlendMode alphaBlendMode)
		{
			Graphics graphics = drawParams.Graphics;

			if (!this.DrawTheme(ref drawParams))
			{
				if (this.DrawsBackColor)
					this.DrawBackColor(ref drawParams);
				this.DrawImageBackground(ref drawParams);
				this.DrawImage(ref drawParams);
				this.DrawBorders(ref drawParams);
			}
			this.DrawForeground(ref drawParams);

			if (this.childElementsCollection == null)
				return;
			System.Drawing.Drawing2D.GraphicsState state = graphics.Save();
			if (this.ClipChildren)
				graphics.IntersectClip(this.RectInsideBorders);
			foreach (UIElement child in this.childElementsCollection)
				if (child != null)
					child.Draw(graphics, invalidRectangle, doubleBuffer, alphaBlendMode);
			graphics.Restore(state);
		}

		protected virtual bool DrawTheme(ref UIElementDrawParams drawParams) { return false; }

		protected virtual void DrawBackColor(ref UIElementDrawParams drawParams)
		{
			Color color = drawParams.AppearanceData.GetBackColor(this.Enabled);
			if (color.IsEmpty || color.A == 0)
				return;
			using (Brush brush = new SolidBrush(color))
				drawParams.Graphics.FillRectangle(brush, this.Rect);
		}

		protected virtual void DrawImageBackground(ref UIElementDrawParams drawParams) { }

		protected virtual void DrawImage(ref UIElementDrawParams drawParams) { }

		protected virtual void DrawForeground(ref UIElementDrawParams drawParams) { }

		protected virtual void DrawBorders(ref UIElementDrawParams drawParams)
		{
			UIElementBorderStyle style = this.BorderStyle;
			Rectangle bounds = this.Rect;
			Color color = drawParams.AppearanceData.BorderColor;
			if (color.IsEmpty)
				color = SystemColors.ControlDark;
			switch (style)
			{
				case UIElementBorderStyle.None:
				case UIElementBorderStyle.Default:
					return;
				case UIElementBorderStyle.Inset:
				case UIElementBorderStyle.Raised:
				case UIElementBorderStyle.Etched:
				case UIElementBorderStyle.InsetSoft:
				case UIElementBorderStyle.RaisedSoft:
					Border3DStyle style3D = style == UIElementBorderStyle.Inset ? Border3DStyle.Sunken
						: style == UIElementBorderStyle.Raised ? Border3DStyle.Raised
						: style == UIElementBorderStyle.Etched ? Border3DStyle.Etched
						: style == UIElementBorderStyle.InsetSoft ? Border3DStyle.SunkenOuter : Border3DStyle.RaisedInner;
					ControlPaint.DrawBorder3D(drawParams.Graphics, bounds, style3D, this.BorderSides);
					return;
				default:
					using (Pen pen = new Pen(color))
					{
						if (style == UIElementBorderStyle.Dashed)
							pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash;
						else if (style == UIElementBorderStyle.Dotted)
							pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot;
						drawParams.Graphics.DrawRectangle(pen, bounds.X, bounds.Y, bounds.Width - 1, bounds.Height - 1);
					}
					return;
			}
		}

		#endregion

		#region Mouse

		protected virtual bool OnMouseDown(MouseEventArgs e, bool adjustableArea, ref UIElement captureMouseForElement) { return false; }

		protected virtual bool OnMouseUp(MouseEventArgs e) { return false; }

		protected virtual void OnMouseMove(MouseEventArgs e) { }

		protected virtual void OnMouseEnter() { }

		protected virtual void OnMouseLeave() { }

		protected virtual void OnMouseHover() { }

		protected virtual void OnClick() { }

		protected virtual void OnDoubleClick(bool adjustableArea) { }

		/// <summary>Whether the point lies in the part of the element that starts an adjustment.</summary>
		public virtual bool PointInAdjustableArea(Point point) { return false; }

		// Entry points the control element uses to route mouse messages down the tree.
		internal bool RaiseMouseDown(MouseEventArgs e, bool adjustableArea, ref UIElement capture)
		{
			for (UIElement element = this; element != null; element = element.parent)
				if (element.OnMouseDown(e, adjustableArea, ref capture))
					return true;
			return false;
		}

		internal bool RaiseMouseUp(MouseEventArgs e) { return this.OnMouseUp(e); }
		internal void RaiseMouseMove(MouseEventArgs e) { this.OnMouseMove(e); }
		internal void RaiseMouseEnter() { this.OnMouseEnter(); }
		internal void RaiseMouseLeave() { this.OnMouseLeave(); }
		internal void RaiseMouseHover() { if (this.WantsMouseHoverNotification) this.OnMouseHover(); }
		internal void RaiseClick() { this.OnClick(); }
		internal void RaiseDoubleClick(bool adjustableArea) { this.OnDoubleClick(adjustableArea); }

		#endregion
	}
}
