using System;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using System.ComponentModel.Design.Serialization;

namespace Infragistics.Win.UltraWinListBar
{
	/// <summary>
	/// Owned by GroupHeaderAreaUIElement it displays the UltraListBar Group header caption.
	/// </summary>
	public class GroupHeaderUIElement : ButtonUIElement
	{
		/// <summary>
		/// Constructor for the GroupHeaderUIElement.
		/// </summary>
		/// <param name="parent">Parent of the GroupHeaderUIElement.</param>
		public GroupHeaderUIElement(UIElement parent)
			: base(parent)
		{
		}

		/// <summary>
		/// Gap in pixels kept between the header icon and the text.
		/// </summary>
		private const int ImageTextPaddingWidth = 3;
		private ImageUIElement imageUIElement = null;
		/// <summary>
		/// Updated only when the resolved appearance sets an image, so it may hold an earlier
		/// value.
		/// </summary>
		private HAlign imageAlign;

		/// <summary>
		/// Retrieves the associated Group object.
		/// </summary>
		public Group Group
		{
			// Comes from the element context; it is null if no Group was set as context.
			get { return (Group)this.GetContext(typeof(Group)); }
		}

		/// <summary>
		/// Resolve any overridden appearance settings for the GroupHeaderUIElement.
		/// </summary>
		/// <param name="appearance">Copy of the current <see cref="Infragistics.Win.AppearanceData">AppearanceData</see> 
		/// used to display the control.</param>
		/// <param name="requestedProps">Any UltraListBar appearance setting to be resolved.</param>
		/// <remarks>
		/// <p class="body">This API supports the .NET framework infrastructure and is not intended to be called directly from your code.</p>
		/// </remarks>
		protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			// let the group resolve any header appearance
			//
			this.Group.ResolveHeaderAppearance(ref appearance, ref requestedProps);
		}

		/// <summary>
		/// Returns the Cursor associated with the Group.Header.		
		/// </summary>
		/// <value>The mouse Cursor that is displayed when the mouse pointer is over Group.Header.</value>
		/// <returns>Cursor type associated with the element.</returns>
		/// <seealso cref="Group"/>
		public override System.Windows.Forms.Cursor Cursor
		{
			get
			{
				AppearanceData appData = new AppearanceData();
				AppearancePropFlags requestedProps = AppearancePropFlags.Cursor;

				this.Group.ResolveHeaderAppearance(ref appData, ref requestedProps);

				if (appData.Cursor != null)
					return appData.Cursor;

				return base.Cursor;
			}
		}

		/// <summary>
		/// Retrieves the rectangular area in which TextElement should be positioned for GroupHeader.
		/// </summary>
		/// <returns>Inset rectangle where the text should be displayed.</returns>
		/// <remarks>
		/// <p class="body">This API supports the .NET framework infrastructure and is not intended to be called directly from your code.</p>
		/// </remarks>
		/// <seealso cref="PositionChildElements"/>
		public override Rectangle TextRect
		{
			get
			{
				Rectangle textRect = base.TextRect;

				// NoImage condition
				//
				if (null == this.imageUIElement || imageAlign == HAlign.Center)
					return textRect;

				int offset;
				switch (imageAlign)
				{
					case HAlign.Left:
						// In vertical orientation the text is moved right past the image. In
						// horizontal orientation, Left means top and the text is moved down. For
						// example, image right 20 plus 3 padding with text left 10 gives an offset
						// of 13. The offset is capped at the text size so the size never goes
						// negative.
						if (this.Group.Control.Orientation == Orientation.Vertical)
						{
							offset = this.imageUIElement.Rect.Right + GroupHeaderUIElement.ImageTextPaddingWidth - textRect.Left;
							if (offset > 0)
							{
								offset = Math.Min(offset, textRect.Width);
								textRect.Width -= offset;
								textRect.X += offset;
							}
						}
						else
						{
							offset = this.imageUIElement.Rect.Bottom + GroupHeaderUIElement.ImageTextPaddingWidth - textRect.Top;
							if (offset > 0)
							{
								offset = Math.Min(offset, textRect.Height);
								textRect.Height -= offset;
								textRect.Y += offset;
							}
						}
						break;
					case HAlign.Right:
						if (this.Group.Control.Orientation == Orientation.Vertical)
						{
							// Right alignment trims the text's far edge where it overlaps the
							// image plus padding; the text origin stays where it is.
							offset = textRect.Right + GroupHeaderUIElement.ImageTextPaddingWidth - this.imageUIElement.Rect.Left;
							if (offset > 0)
							{
								offset = Math.Min(offset, textRect.Width);
								textRect.Width -= offset;
							}
						}
						else
						{
							offset = textRect.Bottom + GroupHeaderUIElement.ImageTextPaddingWidth - this.imageUIElement.Rect.Top;
							if (offset > 0)
							{
								offset = Math.Min(offset, textRect.Height);
								textRect.Height -= offset;
							}
						}
						break;
				}
				
				return textRect;
			}
		}

		/// <summary>
		/// Overridden. Positions all the child elements associated with the GroupHeaderUIElement.
		/// </summary>
		protected override void PositionChildElements()
		{
			AppearanceData appearance = new AppearanceData();
			AppearancePropFlags requestedProps = AppearancePropFlags.AllRenderingRelated;
			this.Group.ResolveHeaderAppearance(ref appearance, ref requestedProps);

			// Get the header icon if any
			Image imageBitmap = null;
			if (appearance.HasPropertyBeenSet(AppearancePropFlags.Image))
			{
				// Resolves the image against SmallImageList, which handles index-based images.
				imageBitmap = appearance.GetImage(this.Group.Control.SmallImageList);
				imageAlign = appearance.ImageHAlign;
			}

			// If there is an icon then create/update the child element for it
			//
			if (null != imageBitmap)
			{
				Rectangle imageRect = new Rectangle(0, 0, imageBitmap.Width, imageBitmap.Height);
				if (!imageRect.IsEmpty)
				{
					Rectangle textRect = base.TextRect;
					// Create/Update the ImageUIElement as necessary
					//
					if (null == this.imageUIElement)
						this.imageUIElement = new ImageUIElement(this, imageBitmap);
					else
						this.imageUIElement.Image = imageBitmap;

					if (this.Group.Control.Orientation == Orientation.Vertical)
					{
						// Scale the icon to fit within the rect (stretch mode)
						//
						if (imageRect.Height > textRect.Height)
						{
							this.imageUIElement.Scaled = true;
							imageRect.Width = imageRect.Width * textRect.Height / imageRect.Height;
							imageRect.Height = textRect.Height;
						}
						else
							this.imageUIElement.Scaled = false;

						// Horizontally align per appearance data
						//
						DrawUtility.AdjustHAlign(imageAlign, ref imageRect, textRect);

						// Always vertically align the image (middle)
						//
						DrawUtility.AdjustVAlign(VAlign.Middle, ref imageRect, textRect);
					}
					else
					{
						// Scale the icon to fit within the rect (stretch mode)
						//
						if (imageRect.Width > textRect.Width)
						{
							this.imageUIElement.Scaled = true;
							// Horizontal orientation scales by width instead. For example, 40x20
							// in a 20-wide area becomes 20x10.
							imageRect.Height = imageRect.Height * textRect.Width / imageRect.Width;
							imageRect.Width = textRect.Width;
						}
						else
							this.imageUIElement.Scaled = false;

						// Vertically align per appearance data
						//
						DrawUtility.AdjustVAlign(imageAlign, ref imageRect, textRect);

						// Horizontally align
						//
						DrawUtility.AdjustHAlign(HAlign.Center, ref imageRect, textRect);
					}

					// Set the rect
					//
					this.imageUIElement.Rect = imageRect;
				}
				else
					this.imageUIElement = null;
			}
			else
				this.imageUIElement = null;

			// Position remaining child elements (i.e. text element)
			//
			base.PositionChildElements();

			// Child elements are added such that the image element will paint behind the text
			//
			if (null != this.imageUIElement)
				this.ChildElements.Insert(0, this.imageUIElement);
		}

		/// <summary>
		/// Gets the ButtonStyle of the GroupHeaderUIElement.
		/// </summary>
		/// <value>Specifies how the group header button should be drawn.</value>
		/// <returns>UIElementButtonStyle type associated with the ElementButtonStyle.</returns>		
		public override UIElementButtonStyle ButtonStyle
		{
			get
			{
				// Any other host control gets borderless headers.
				if (null != this.Control && this.Control is UltraListBar)
					return ((UltraListBar)this.Control).GroupButtonStyleResolved;

				return UIElementButtonStyle.Borderless;
			}
		}

		/// <summary>
		/// Overridden. Sets whether the element should use a theme to draw.
		/// </summary>
		/// <param name="drawParams">Information about how the element will be drawn.</param>
		/// <remarks>
		/// <p class="body">This API supports the .NET framework infrastructure and is not intended to be called directly from your code.</p>
		/// </remarks>
		protected override bool DrawTheme(ref UIElementDrawParams drawParams)
		{
			// Themes are never used, so the header always follows ButtonStyle.
			return false;
		}
	}
}
