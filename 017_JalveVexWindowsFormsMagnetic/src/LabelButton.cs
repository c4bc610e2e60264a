/*
 * Paints a button that looks like a plain label: an optional image at the left edge, then
 * left-aligned, vertically centered text, with the focus rectangle drawn last. MagneticButtonBase
 * supplies the mouse, keyboard and click handling and the Pressed and Highlighted states, and this
 * class turns those states into a text color. Both color properties invalidate and raise their
 * changed event only when the value really changes.
 */
using System;
using System.Drawing;
using System.Drawing.Text;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing.Design;

namespace JalveVex.Windows.Forms.Magnetic
{
	[ToolboxBitmapAttribute( typeof(JalveVex.Windows.Forms.Magnetic.LabelButton))]
	public class LabelButton:MagneticButtonBase
	{
		#region fields
		private Color highlightColor = Color.Blue;
		private Color pressedColor = Color.Red;
		#endregion

		#region properties
		[Category("Appearance")]
		[Description("Highlight button color")]
		[DefaultValue(typeof(Color), "Blue")]
		public Color HighlightColor
		{
			get{ return highlightColor; }
			set
			{
				if(highlightColor != value) 
				{
					highlightColor = value;
					this.Invalidate();
					OnHighlightColorChanged(new EventArgs());
				}
			}
		}

  		[Category("Property Changed")]
		[Description("Occurs when the HighlightColor property changed")] 
		public event EventHandler HighlightColorChanged;
		protected virtual void OnHighlightColorChanged(EventArgs e)
		{
			if (HighlightColorChanged != null)
				HighlightColorChanged(this,e);
		}



		[Category("Appearance")]
		[Description("Pressed button color")]
		[DefaultValue(typeof(Color), "Red")]
		public Color PressedColor
		{
			get{ return pressedColor; }
			set
			{
				if(pressedColor != value) 
				{
					pressedColor = value;
					this.Invalidate();
					OnPressedColorChanged(new EventArgs());
				}
			}
		}

  		[Category("Property Changed")]
		[Description("Occurs when the PressedColor property changed")] 
		public event EventHandler PressedColorChanged;
		protected virtual void OnPressedColorChanged(EventArgs e)
		{
			if (PressedColorChanged != null)
				PressedColorChanged(this,e);
		}

		#endregion

		#region overrident stuff
		protected override void OnTextChanged(EventArgs e)
		{
			Invalidate();
			base.OnTextChanged(e);
		}


		protected override Size DefaultSize
		{
			get
			{
				return new Size(128,24);
			}
		}
		#endregion
		#region Paint
		protected override void OnPaint(PaintEventArgs pe)
		{
			base.OnPaint (pe);
			Draw(pe.Graphics,pe.ClipRectangle);
		}

		private void Draw(Graphics g,Rectangle r)
		{
			int textOffset = 0;
			StringFormat format = new  StringFormat();
			format.Alignment = StringAlignment.Near;
			format.LineAlignment = StringAlignment.Center;
			// With Show, an ampersand in Text underlines the next character instead of being
			// drawn.
			format.HotkeyPrefix = HotkeyPrefix.Show;
			g.MeasureString(
				Text,
				Font,
				(SizeF)DisplayRectangle.Size,
				format);



			// Image wins over ImageList, and the list is used only when ImageIndex lies inside it.
			// Each image is centered vertically and the text starts 2 pixels after it: a 16×16
			// image on a 24-high control is drawn at y 12 - 8 = 4 and pushes the text to x 18.
			if(Image != null)
			{
				int x0 =
					textOffset;
				int y0 = Height / 2 - Image.Size.Height / 2;
						
				g.DrawImage(Image,x0,y0);
				textOffset += Image.Size.Width + 2;
			}
			else if(ImageList != null && ImageIndex >= 0 && ImageIndex < ImageList.Images.Count)
			{				
				int x0 =
					textOffset;
				int y0 = Height/ 2  - ImageList.ImageSize.Height / 2;

				
				ImageList.Draw(g,x0,y0,ImageIndex);
				textOffset += ImageList.ImageSize.Width + 2;
			}

			Rectangle textRect = new Rectangle(textOffset,0,Width - textOffset,Height);
			Brush tb;
			// Pressed, which also covers Checked, takes priority over Highlighted, which takes
			// priority over ForeColor.
			if(Pressed)
				tb = new SolidBrush(pressedColor);
			else
				if(this.Highlighted)
					tb = new SolidBrush(highlightColor);
				else
					tb = new SolidBrush(ForeColor);

			// The text goes through Painter with the Text3D settings, and the focus rectangle is
			// drawn over it.
			Painter.PaintText3D(g,Text,this.Text3D,Font,tb,textRect,format);
			DrawSelect(g);
		}
		#endregion
	}
}
