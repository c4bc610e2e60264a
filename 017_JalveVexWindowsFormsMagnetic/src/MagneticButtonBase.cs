/*
 * Gives owner-drawn buttons their shared state and input handling, while subclasses do the
 * painting in OnPaint with the DrawCaption and DrawSelect helpers. Mouse-down and Space-down set a
 * transient pressed flag, and mouse enter and leave set a highlighted flag; each change
 * invalidates, so the next paint reflects it. Clicks from the mouse, Space release, PerformClick
 * or a mnemonic all go through OnClick, which applies Behaviour: CheckBox toggles Checked, and
 * RadioButton checks this button and unchecks its MagneticButtonBase siblings. The class also
 * implements IButtonControl, so a form can use it as its accept or cancel button.
 */
using System;
using System.Drawing;
using System.Drawing.Text;
using System.Windows.Forms;
using System.ComponentModel;
using JalveVex.Windows.Forms.Magnetic;
using System.Drawing.Design;

namespace JalveVex.Windows.Forms.Magnetic
{	
	public abstract class MagneticButtonBase:Control,IButtonControl
	{
		#region private fields
		private DialogResult _dialogResult = DialogResult.None;
		private bool _checked = false;
		private Text3D text3D = new Text3D();
		private ButtonBehaviour behaviour = ButtonBehaviour.Normal;
		
		ImageList imageList = null;
		Image image = null;
		int imageIndex = 0;
		/// <summary>
		/// Set while the left mouse button or Space is held down; it is read through Pressed, which
		/// also folds in Checked.
		/// </summary>
		bool pressed = false;
		/// <summary>
		/// Set while the mouse is over the control; it is read through Highlighted, which hides it
		/// when the control is disabled.
		/// </summary>
		bool highlighted = false;
		#endregion

		#region constructor
		public MagneticButtonBase()
		{
			// Selectable lets the control take focus. UserPaint, AllPaintingInWmPaint and
			// DoubleBuffer make all drawing happen in OnPaint into an off-screen buffer,
			// ResizeRedraw repaints the whole control on resize, and SupportsTransparentBackColor
			// allows a BackColor with alpha.
			this.SetStyle(ControlStyles.Selectable,true);
			this.SetStyle(ControlStyles.UserPaint,true);
			this.SetStyle(ControlStyles.DoubleBuffer,true);

			this.SetStyle(ControlStyles.AllPaintingInWmPaint,true);
			this.SetStyle(ControlStyles.ResizeRedraw,true);
			this.SetStyle(ControlStyles.SupportsTransparentBackColor,true);
		}
		#endregion

		#region Properties

		/// <summary>
		/// The property is read-only; the Editor attribute makes the property grid show
		/// AboutEditor's ellipsis for it, and EditorBrowsable Never hides it from code completion.
		/// </summary>
		[Editor(typeof(AboutEditor),typeof(UITypeEditor))]
		[EditorBrowsable(EditorBrowsableState.Never) ]
		public string About
		{
			get
			{
				return "(c) 2002 vendor.example";
			}
		}


		[Category("Behavior")]
		[Description("Modal Dialog Result")]
		[DefaultValue(DialogResult.None)]
		public DialogResult DialogResult 
		{
			get { return _dialogResult; }
			set 
			{
				// Each setter in this region compares first, so assigning the current value
				// neither repaints nor raises a changed event.
				if(_dialogResult != value) 
				{
					_dialogResult = value;
					OnDialogResultChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the DialogResult property changed")] 
		public event EventHandler DialogResultChanged;
		protected virtual void OnDialogResultChanged(EventArgs e)
		{
			if (DialogResultChanged != null)
				DialogResultChanged(this,e);
		}


		[Category("Behavior")]
		[Description("Indicate if the button is checked(pressed)")]
		[DefaultValue(false)]
		public bool Checked
		{
			get 
			{
				return _checked;
			}
			set
			{
				if (_checked != value) 
				{
					_checked = value;
					this.Invalidate();
					OnCheckedChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the Checked property changed")] 
		public event EventHandler CheckedChanged;
		protected virtual void OnCheckedChanged(EventArgs e)
		{
			if (CheckedChanged != null)
				CheckedChanged(this,e);
		}



		[Category("Appearance")]
		[Description("Text 3D effects")] 
		public Text3D Text3D
		{
			get { return text3D; }
			set 
			{
				if (text3D != value) 
				{
					text3D = value;
					this.Invalidate();
					OnText3DChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the Text3D property changed")] 
		public event EventHandler Text3DChanged;
		protected virtual void OnText3DChanged(EventArgs e)
		{
			if (Text3DChanged != null)
				Text3DChanged(this,e);
		}



		[Category("Behavior")]
		[Description("Button's behaviour type")]
		[DefaultValue(ButtonBehaviour.Normal)]
		public ButtonBehaviour Behaviour
		{
			get { return behaviour; }
			set 
			{
				if (behaviour != value) 
				{
					behaviour = value;
					this.Invalidate();
					OnBehaviourChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the Behaviour property changed")] 
		public event EventHandler BehaviourChanged;
		protected virtual void OnBehaviourChanged(EventArgs e)
		{
			if (BehaviourChanged != null)
				BehaviourChanged(this,e);
		}



		[Category("Appearance")]
		[Description("ImageList shape style")]
		[DefaultValue(null)]
		public ImageList ImageList
		{
			get
			{
				return imageList;
			}
			set
			{
				if (imageList != value) 
				{
					imageList = value;
					this.Invalidate();
					OnImageListChanged(new EventArgs());
				}
			}
		}


		[Category("Appearance")]
		[Description("Image shape style")]
		[DefaultValue(null)]
		public Image Image
		{
			get
			{
				return image;
			}
			set
			{
				if (image !=value) 
				{
					image = value;
					this.Invalidate();
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the ImageList property changed")] 
		public event EventHandler ImageListChanged;
		protected virtual void OnImageListChanged(EventArgs e)
		{
			if (ImageListChanged != null)
				ImageListChanged(this,e);
		}


		[Category("Appearance")]
		[Description("ImageIndex")]
		[DefaultValue(0)]
		[TypeConverter(typeof(System.Windows.Forms.ImageIndexConverter))]
		public int ImageIndex
		{
			get{ return imageIndex; }
			set
			{
				if(imageIndex != value) 
				{
					imageIndex = value;
					this.Invalidate();
					OnImageIndexChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the ImageIndex property changed")] 
		public event EventHandler ImageIndexChanged;
		protected virtual void OnImageIndexChanged(EventArgs e)
		{
			if (ImageIndexChanged != null)
				ImageIndexChanged(this,e);
		}

		protected bool Pressed
		{
			// A checked button draws as pressed with no mouse involved. The setter changes only
			// the transient flag, so setting Pressed to false never unchecks the button.
			get{ return pressed || _checked; }
			set
			{
				if(pressed != value) 
				{
					pressed = value;
					this.Invalidate();
				}
			}
		}

		protected bool Highlighted
		{
			get{ return Enabled && highlighted; }
			set
			{
				if(highlighted != value) 
				{
					highlighted = value;
					this.Invalidate();
				}
			}
		}

		#endregion

		#region Methods
		// Draw
		protected  void DrawCaption(Graphics g,Rectangle captionRect)
		{
			StringFormat format = new  StringFormat();
			format.Alignment = StringAlignment.Center;
			format.LineAlignment = StringAlignment.Center;

			SizeF captionSize= g.MeasureString(
				this.Text,
				this.Font,
				(SizeF)captionRect.Size,
				format);

			format.HotkeyPrefix = HotkeyPrefix.Show;

			int textLeft = 0;


			if(Image != null)
			{
				// The image and text are centered as one group. With captionRect at X 0 and width
				// 100, a 16-wide image and 40-wide text, the image goes at 50 - 8 - 20 = 22;
				// shifting the rectangle right by textLeft 8 moves the centered text to 38..78,
				// right after the image.
				int x0 = captionRect.X + captionRect.Width / 2 - Image.Size.Width / 2 - (int) captionSize.Width / 2 ;
				int y0 = captionRect.Y + captionRect.Height / 2 - Image.Size.Height / 2;
						
				g.DrawImage(Image,x0,y0);
				textLeft += Image.Size.Width / 2;
			}
			else if(imageList != null && imageIndex >= 0 && imageIndex < imageList.Images.Count)
			{
				int x0 = captionRect.X + captionRect.Width / 2 - imageList.ImageSize.Width / 2 - (int) captionSize.Width / 2 ;
				int y0 = captionRect.Y + captionRect.Height / 2 - imageList.ImageSize.Height / 2;

				
				imageList.Draw(g,x0,y0,imageIndex);
				textLeft += imageList.ImageSize.Width / 2;
			}

			captionRect.X += textLeft;

			Painter.PaintText3D(g,Text,this.Text3D,Font,new SolidBrush(ForeColor),captionRect,format);
		}


		protected void DrawSelect(Graphics g)
		{
			if (Focused) 
			{
				Rectangle content = DisplayRectangle;
				// DrawRectangle covers Width + 1 by Height + 1 pixels, so shrinking by one keeps
				// the dotted border inside the control.
				content.Width -= 1;
				content.Height -= 1;
				Pen pen = new Pen(Color.Black);
				pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot;
				g.DrawRectangle(pen,content);
			}
		}
#endregion

		#region Control's Events  Overriten
		protected override void OnMouseDown(MouseEventArgs mevent)
		{
			// Focus is taken only when the control is a tab stop and enabled, and only the left
			// button sets Pressed.
			if(TabStop && Enabled)
				Focus();

			if (mevent.Button == MouseButtons.Left)
				Pressed = true;

			base.OnMouseDown(mevent);
		}


		protected override void OnMouseUp(MouseEventArgs mevent)
		{
			if (mevent.Button == MouseButtons.Left)
				Pressed = false;

			base.OnMouseUp(mevent);
		}

		protected override void OnMouseEnter(EventArgs e)
		{
			Highlighted = true;
			base.OnMouseEnter(e);
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			Highlighted = false;
			base.OnMouseLeave(e);
		}

		protected override void OnClick(EventArgs e)
		{
			// A disabled control does nothing here, so mouse clicks, PerformClick, Space and
			// mnemonics neither change Checked nor raise Click.
			if(Enabled) 
			{
				if (Behaviour == ButtonBehaviour.CheckBox)
					Checked = !Checked;

				// This checks the button itself and then clears every other MagneticButtonBase
				// under the same parent, whatever its Behaviour: of three buttons in one panel,
				// clicking the second leaves only the second checked. Checked is updated before
				// base.OnClick, so Click handlers see the new state.
				if (Behaviour == ButtonBehaviour.RadioButton) 
				{
					Checked = true;

					if (Parent != null) 
					{
						foreach(Control c in Parent.Controls) 
						{
							if (c != this && c is MagneticButtonBase) 
							{
								(c as MagneticButtonBase).Checked = false;
							}
						}
					}
				}
				base.OnClick(e);
			}
		}

		protected override void OnEnter(EventArgs e)
		{
			// Repaints on focus changes so that DrawSelect can add or remove the dotted rectangle.
			this.Invalidate();
			base.OnEnter(e);
		}

		protected override void OnLeave(EventArgs e)
		{
			this.Invalidate();
			base.OnLeave(e);
		}


		protected override bool IsInputKey(Keys keyData)
		{
			// Only Space, and only while the control is enabled, is claimed as an input key, so it
			// reaches OnKeyDown and OnKeyUp. Every other key returns false, leaving Tab, arrows
			// and Enter to dialog handling.
			return (Enabled && keyData == Keys.Space);
		}

		protected override void OnKeyDown(KeyEventArgs e)
		{
			if(Enabled && e.KeyData == Keys.Space) 
				Pressed = true;

			base.OnKeyDown(e);
		}    

		protected override void OnKeyUp(KeyEventArgs e)
		{
			// Releasing Space clears Pressed and then clicks, so a keyboard click fires on
			// release, after the pressed look is cleared.
			if(Enabled && e.KeyData == Keys.Space) 
			{
				Pressed = false;
				OnClick(new EventArgs());
			}

			base.OnKeyUp(e);
		}  


		protected override void OnTextChanged(EventArgs e)
		{
			Invalidate();
			base.OnTextChanged(e);
		}
		#endregion

		#region IButtonControl
		/// <summary>
		/// Being told it is the default button changes nothing in this control.
		/// </summary>
		void IButtonControl.NotifyDefault(bool value) 
		{
		}

		public void PerformClick()
		{
			OnClick(new EventArgs());
		}

		protected override bool ProcessMnemonic(char charCode)
		{
			// This matches when Text has an ampersand before charCode, such as O for "&OK". The
			// click is then raised, and returning true marks the key as handled.
			if (IsMnemonic(charCode, Text))
			{
				OnClick(EventArgs.Empty);
				return true;
			}
			return false;
		}
		#endregion

		#region overrides
		protected override CreateParams CreateParams
		{
			[System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Security", "CA2119:SealMethodsThatSatisfyPrivateInterfaces")]
			get 
			{
				CreateParams c = base.CreateParams;
				c.Style =  c.Style |  0x00000080;
				return c;
			}
		}
#endregion
	}
}
