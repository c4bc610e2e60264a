using System;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.UltraWinListBar;

namespace Infragistics.Win.UltraWinListBar
{
	/// <summary>
	/// The UIElement for the UltraListBar
	/// </summary>
	public class UltraListBarUIElement : ControlUIElementBase
	{
		internal UltraListBarUIElement( UltraListBar ultraListBar ) : base( ultraListBar,  (IUltraControl)ultraListBar )
		{
		}

		/// <summary>
		/// Called before mouse down message is processed
		/// </summary>
		protected override bool OnPreMouseDown( ref MouseMessageInfo msgInfo )
		{
			// Leaves any edit in progress before the mouse down is handled.
			this.UltraListBar.ExitEditMode();

			return base.OnPreMouseDown( ref msgInfo );
		}
		
		/// <summary>
		/// Draws the background color of the element and calls the DrawBackColor
		/// method for descendant elements.
		/// </summary>
		/// <param name="drawParams">Structure containing reference to the graphics object.</param>
		protected override void DrawBackColor( ref UIElementDrawParams drawParams )
		{
			// Only these styles paint a back color; any other style, including None, paints
			// nothing here.
			switch( this.BorderStyle )
			{
				default:
					return;
				case UIElementBorderStyle.Solid:
				case UIElementBorderStyle.Inset:
				case UIElementBorderStyle.InsetSoft:
				case UIElementBorderStyle.Raised:
				case UIElementBorderStyle.RaisedSoft:
					base.DrawBackColor( ref drawParams );
					break;
			}
		}

		/// <summary>
		/// Overridden so that this element does not draw the background image.
		/// </summary>
		/// <param name="drawParams">Structure containing reference to the graphics object.</param>
		protected override void DrawImageBackground( ref UIElementDrawParams drawParams )
		{
		}

		/// <summary>
		/// UIElement border style override.  If border style of the
		/// UltraListBar is set to an unselectable value, set the border style
		/// to raised to imitate the Windows XP look.
		/// </summary>
		public override UIElementBorderStyle BorderStyle
		{
			get
			{
				UIElementBorderStyle borderStyle = this.UltraListBar.BorderStyle;
				switch( borderStyle )
				{
					default:
						return borderStyle;
					// Default resolves to RaisedSoft, so DrawBackColor paints for it.
					case UIElementBorderStyle.Default:
						return UIElementBorderStyle.RaisedSoft;
				}
			}
		}

		/// <summary>
		/// The border sides mask
		/// </summary>
		public override Border3DSide BorderSides
		{
			get
			{
				return Border3DSide.Top | Border3DSide.Left |
					   Border3DSide.Right | Border3DSide.Bottom |
					   Border3DSide.Middle;
			}
		}

		/// <summary>
		/// Overrides base InitAppearance to initialize ultralistbar's appearance data
		/// </summary>
		/// <param name="appearance">The <b>AppearanceData</b> that will be initialized.</param>
		/// <param name="requestedProps">The properties that have been requested</param>
		protected override void InitAppearance( ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
		{
			this.UltraListBar.ResolveControlAppearance( ref appearance, ref requestedProps );
		}

		/// <summary>
		/// Overrides base ChildElementArrayCapacity property to return the larger of
		/// 10 and the number of groups.
		/// </summary>
		protected override int ChildElementArrayCapacity
		{
			get
			{
				return
					Math.Max(
					10,
					this.UltraListBar.Groups.Count
					);
			}
		}

		/// <summary>
		/// Positions the child elements
		/// </summary>
		protected override void PositionChildElements()
		{
			// Clear the child elements collection
			if ( null != this.childElementsCollection )
				this.ChildElements.Clear();

			// Runs after the clear and before the count check, so a bar whose groups were all
			// removed still gets a group to lay out when one is supplied.
			this.UltraListBar.EnsureDefaultGroup();

			// Nothing is positioned when there are no groups, leaving the child collection empty.
			if ( this.UltraListBar.Groups.Count < 1 )
				return;

			Rectangle listBarClientRect = this.RectInsideBorders; 
			int remainingSpace = 0;
			int widthOfAdjacentGroupItems = 0;
			
			// Groups are laid end to end in collection order, each starting where the previous one
			// ended. Only the selected group may grow past its own GroupWidthHeight.
			for ( int i = 0; i < this.UltraListBar.Groups.Count; i++ )
			{
				// set the width/height of the groupUIElement
				switch ( this.UltraListBar.Orientation )
				{
					case Orientation.Horizontal :
						listBarClientRect.Width = this.UltraListBar.Groups[i].UIElement.GroupWidthHeight;
						break;
					case Orientation.Vertical :
						listBarClientRect.Height = this.UltraListBar.Groups[i].UIElement.GroupWidthHeight;
						break;
				}

				// if the group is not selected, set its rect here
				if ( this.UltraListBar.Groups[i].Selected == false )
				{
					this.UltraListBar.Groups[i].UIElement.Rect = listBarClientRect;
				}
				else
				{
					// if the group is selected, calculate the amount of unused space and fill
					// it into the rect 
					switch ( this.UltraListBar.Orientation )
					{
						case Orientation.Horizontal :
							// Space left after the selected group's own extent. Example: inner
							// right edge 200, selected group ending at 80, gives 120.
							remainingSpace = this.RectInsideBorders.Right - listBarClientRect.Right;
							break;
						case Orientation.Vertical :
							remainingSpace = this.RectInsideBorders.Bottom - listBarClientRect.Bottom;
							break;
					}

					for ( int extraGroupCounter = i + 1; extraGroupCounter < this.UltraListBar.Groups.Count; extraGroupCounter++ )
					{
						// Sum of the extents of every group after the selected one, which must
						// still fit after it.
						widthOfAdjacentGroupItems += this.UltraListBar.Groups[extraGroupCounter].UIElement.GroupWidthHeight;
					}
					
					// When the later groups need all the remaining space or more, the selected
					// group keeps its own size and nothing is stretched.
					if ( widthOfAdjacentGroupItems >= remainingSpace )
					{
						this.UltraListBar.Groups[i].UIElement.Rect = listBarClientRect;
					}
					else
					{
						// adjust the rect of the selected group
						switch ( this.UltraListBar.Orientation )
						{
							case  Orientation.Horizontal:
								// Grows the selected group by the slack. Continuing the example,
								// later groups totalling 50 add 70, so the selected group ends at
								// 150 and the later groups fill 150 to 200.
								listBarClientRect.Width += (remainingSpace - widthOfAdjacentGroupItems );
								break;
							case Orientation.Vertical:
								listBarClientRect.Height += (remainingSpace - widthOfAdjacentGroupItems );
								break;
						}
						this.UltraListBar.Groups[i].UIElement.Rect = listBarClientRect;
					}
				}

				// The offset uses the possibly stretched extent, so groups after the selected one
				// start past its filled area.
				switch ( this.UltraListBar.Orientation )
				{
					case Orientation.Horizontal:						
						listBarClientRect.Offset( listBarClientRect.Width, 0 );
						break;
					case Orientation.Vertical:						
						listBarClientRect.Offset( 0, listBarClientRect.Height );
						break;
				}

				// Marks the group's own children for repositioning because its rect may have
				// changed.
				this.UltraListBar.Groups[i].UIElement.DirtyChildElements( false );
				
				this.ChildElements.Add( this.UltraListBar.Groups[i].UIElement );
			}
		}

		/// <summary>
		/// Returns the UltraListBar control.
		/// </summary>
		public UltraListBar UltraListBar
		{
			get
			{
				return (UltraListBar)this.Control;
			}
		}
	}
}
