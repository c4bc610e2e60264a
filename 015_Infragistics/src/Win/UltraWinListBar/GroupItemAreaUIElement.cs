using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel.Design.Serialization;

namespace Infragistics.Win.UltraWinListBar
{
	/// <summary>
	/// Owns the collection of GroupItemUIElements which display Group items
	/// </summary>
	public class GroupItemAreaUIElement : UIElement
	{		
		/// <summary>
		/// Constructor for the GroupItemArea.
		/// </summary>
		/// <param name="parent">Parent of the GroupItemArea.</param>
		public GroupItemAreaUIElement(UIElement parent)
			: base(parent)
		{
		}

		/// <summary>
		/// Retrieves the associated Group object.
		/// </summary>
		public Group Group
		{
			// Assumes the parent is a GroupUIElement; any other parent throws an
			// InvalidCastException.
			get { return ((GroupUIElement)this.Parent).Group; }
		}

		/// <summary>
		/// Gets the mouse Cursor that is displayed when the mouse pointer is over the 
		/// GroupItemAreaUIElement.
		/// </summary>
		/// <value>The mouse Cursor that is displayed when the mouse pointer is over GroupItemAreaUIElement.</value>
		/// <returns>Cursor type associated with the element.</returns>
		/// <remarks>
		/// <p class="body">This API supports the .NET framework infrastructure and is not intended to be called directly from your code.</p>
		/// </remarks>
		public override System.Windows.Forms.Cursor Cursor
		{
			get
			{
				AppearanceData appData = new AppearanceData();
				AppearancePropFlags requestedProps = AppearancePropFlags.Cursor;

				this.Group.ResolveAppearance(ref appData, ref requestedProps);

				if (appData.Cursor != null)
					return appData.Cursor;

				return base.Cursor;
			}
		}

		/// <summary>
		/// Overridden. Positions all the child elements associated with the GroupItemAreaUIElement.
		/// </summary>
		protected override void PositionChildElements()
		{
			bool	bHorizontalPositioning = false;
			bool	bVerticalPositioning = false;

			// Elements are rebuilt from scratch on every layout pass.
			this.ChildElements.Clear();

			// only position item elements if the group has any items
			//
			if (this.Group.Items.Count > 0)
			{
				((GroupUIElement)this.Parent).PositionAndStretchGroupItems(ref bHorizontalPositioning, ref bVerticalPositioning);

				this.AddAndPositionGroupItemUIElements( bHorizontalPositioning, bVerticalPositioning );
			}
		}

		/// <summary>
		/// Resolve any overridden appearance settings for the GroupItemAreaUIElement.
		/// </summary>
		/// <param name="appearance">Copy of the current <see cref="Infragistics.Win.AppearanceData">AppearanceData</see> 
		/// used to display the control.</param>
		/// <param name="requestedProps">Any UltraListBar appearance setting to be resolved.</param>
		/// <remarks>
		/// <p class="body">This API supports the .NET framework infrastructure and is not intended to be called directly from your code.</p>
		/// </remarks>
		protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)	
		{				
			this.Group.ResolveAppearance( ref appearance, ref requestedProps );
		}

		private void AddAndPositionGroupItemUIElements( bool bHorizontalPositioning, bool bVerticalPositioning )
		{
			Rectangle rectRemaining = this.Rect;

			// Ensure that FirstItemIndex cannot be out of range
			while (((GroupUIElement)this.Parent).FirstItemIndex > this.Group.Items.Count - 1)
				((GroupUIElement)this.Parent).FirstItemIndex--;

			Rectangle rectUsed;
			rectRemaining = this.Rect;
			// Items are added from FirstItemIndex until the space runs out; LastItemIndex follows
			// the last item kept.
			for (int i = ((GroupUIElement)this.Parent).FirstItemIndex; i < this.Group.Items.Count; i++)
			{
				// Add a new ItemUIElement to the child elements
				//
				ItemUIElement itemUIElement = new ItemUIElement(this, this.Group.Items[i]);
				this.ChildElements.Add(itemUIElement);

				// Ask the element to position and stretch itself
				//
				rectUsed = itemUIElement.SetItemBounds( bHorizontalPositioning, bVerticalPositioning, rectRemaining );

				((GroupUIElement)this.Parent).LastItemIndex = i;

				// What's left for the next element
				//
				if (bHorizontalPositioning)
				{
					// If this element caused an overflow,
					// make sure at least one element is displayed
					//
					if (rectUsed.Height > rectRemaining.Height)
					{
						// The first visible item is always kept even when it overflows, so at
						// least one item is shown.
						if (i == ((GroupUIElement)this.Parent).FirstItemIndex)
						{
							break;
						}
						else
						{
							this.ChildElements.Remove(itemUIElement);
							((GroupUIElement)this.Parent).LastItemIndex = i - 1;
							break;
						}
					}
					else if (rectUsed.Height == rectRemaining.Height)
					{
						// An exact fit fills the area, so no further item can be placed.
						break;
					}
					// Adjust the remaining rect
					//
					rectRemaining.Y += rectUsed.Height;
					rectRemaining.Height -= rectUsed.Height;
				}
				else if (bVerticalPositioning)
				{
					// If this element caused an overflow,
					// make sure at least one element is displayed
					//
					if (rectUsed.Width > rectRemaining.Width)
					{
						if (i == ((GroupUIElement)this.Parent).FirstItemIndex)
						{
							break;
						}
						else
						{
							this.ChildElements.Remove(itemUIElement);
							((GroupUIElement)this.Parent).LastItemIndex = i - 1;
							break;
						}
					}
					// Adjust the remaining rect
					//
					if (rectUsed.Width == rectRemaining.Width)
						break;
					rectRemaining.X += rectUsed.Width;
					rectRemaining.Width -= rectUsed.Width;
				}
				else
				{
					if (rectUsed.Height > rectRemaining.Height)
					{
						if (i == ((GroupUIElement)this.Parent).FirstItemIndex)
						{
							break;
						}
						else
						{
							this.ChildElements.Remove(itemUIElement);
							((GroupUIElement)this.Parent).LastItemIndex = i - 1;
							break;
						}
					}
					else if (rectUsed.Height == rectRemaining.Height)
					{
						break;
					}
					// Adjust the remaining rect
					//
					rectRemaining.Y += rectUsed.Height;
					rectRemaining.Height -= rectUsed.Height;
				}
			}
		}

		/// <summary>
		/// Gets the BorderStyle of the GroupItemAreaUIElement.
		/// </summary>
		/// <value>Specifies how the group item area should be drawn.</value>
		/// <returns>UIElementBorderStyle type associated with the BorderStyle.</returns>
		/// <remarks>
		/// <p class="body">This API supports the .NET framework infrastructure and is not intended to be called directly from your code.</p>
		/// </remarks>
		public override UIElementBorderStyle BorderStyle 
		{ 
			get 
			{ 
				// Flat mode draws the item area without a border.
				if (this.ControlElement.UltraControl.IsFlatMode)
					return UIElementBorderStyle.None;
				else
					return UIElementBorderStyle.InsetSoft; 
			}
		}
	}
}
