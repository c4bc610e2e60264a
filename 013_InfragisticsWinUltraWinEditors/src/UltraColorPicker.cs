using System;
using System.Drawing.Design; 
using System.Drawing; 
using System.ComponentModel; 
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Security.Permissions;

using Infragistics.Win; 
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinEditors
{
	#region UltraColorPicker
	/// <summary>
	/// A control used for color-based entries
	/// </summary>
	[ LicenseProvider( typeof(Infragistics.Shared.UltraLicenseProvider) )]
	[ DesignerAttribute(typeof(UltraColorPickerDesigner), typeof(IDesigner)) ]
	[ ToolboxBitmap( typeof(UltraColorPicker) ) ]
	[ DefaultEvent("ColorChanged")]
	[ DefaultProperty("Color")]
	[ AppStyling.StyleClassificationAttribute( "UltraColorPicker" )]
	public class UltraColorPicker : EditorWithTextDropDownControlBase, IProvidesEmbeddableEditor, IUltraLicensedComponent
	{
		#region Private Vars

		private System.Drawing.Color nullColor = System.Drawing.SystemColors.Control;

		private Infragistics.Shared.UltraLicense license = null;

		private System.ComponentModel.Container components = null;

		#endregion Private Vars

		#region Constructor
		/// <summary>
		/// Initializes a new instance of the <see cref="UltraColorPicker"/> class.
		/// </summary>
		public UltraColorPicker() : base()
		{
			// Validation runs before anything else is built, so a failed license check stops
			// construction before the editor handler is attached.
			this.license = LicenseManager.Validate( typeof( UltraColorPicker ), this ) as Infragistics.Shared.UltraLicense;			
			
			this.InitializeComponent();

			// This handler is detached in Dispose; the two must stay paired so the editor holds no
			// reference to a disposed control.
			this.ControlEditor.ValueChanged += new EventHandler( this.OnEditorColorChanged );
		}
		#endregion // Constructor

		#region InitializeComponent

		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
		}

		#endregion // InitializeComponent

		#region About

		/// <summary>
		/// Displays an About dialog.
		/// </summary>
		[ DesignOnly( true ) ]
		[ DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden ) ]
		[ LocalizedDescription("LD_UltraColorPicker_P_About") ]
		[LocalizedCategory("LC_Design")]
		[ EditorBrowsable( EditorBrowsableState.Never ) ]
		[Editor(typeof(Infragistics.Shared.AboutDialogEditor), typeof(UITypeEditor) )]
		[ParenthesizePropertyName( true ) ]
		public object About 
		{ 
			// Returns no value; the property exists only so the designer can open the About dialog
			// through its editor.
			get { return null; } 
		}

		#endregion // About

		#region IUltraLicensedComponent Implementation

		#region InfragisticsLicense ICISLicensedComponent.License 

		UltraLicense IUltraLicensedComponent.License
		{
			get { return this.license; }
		}

		#endregion //InfragisticsLicense ICISLicensedComponent.License 

		#endregion // IUltraLicensedComponent Implementation

		#region Dispose
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(this.components != null)
				{
					this.components.Dispose();
				}

				// The handler is removed before base.Dispose, while ControlEditor is still
				// reachable.
				this.ControlEditor.ValueChanged -= new System.EventHandler( this.OnEditorColorChanged );
			}

			base.Dispose( disposing );
		}

		#endregion Dispose

		#region Properties

		#region Color

		/// <summary>
		/// Gets or sets the color name or the hex value corresponding to the selected color in the color picker
		/// </summary>
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraColorPicker_P_Color")]
		[ BindableAttribute( true ) ]	
		public System.Drawing.Color Color
		{
			get
			{
				// Pass the supplied default in case it has been set.
				return ColorPickerEditor.ColorFromString( this.Text, this.DefaultColor );
			}
			set
			{
				// While editing, the editor holds its own copy of the color, so it is pushed there
				// too; otherwise the value being edited would overwrite this one when editing
				// ends.
				if ( this.ControlEditor.IsInEditMode )
					this.ColorPickerEditor.Color = value;

				// Text is the single stored form of the color: the Color getter parses it back,
				// and the OLE, HTML and Win32 properties all go through Color.
				this.Text = EmbeddableColorPickerUIElement.GetColorName( value );

				// Child elements are dirtied so the swatch repaints with the new color.
				this.ControlUIElement.DirtyChildElements( true );
			}
		}

		/// <summary>
		/// Gets or sets an integer that is the OLE value that represents the selected color.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		[Bindable(true)]
		public int ColorOle
		{
			get
			{
				return System.Drawing.ColorTranslator.ToOle(this.Color);
			}
			set
			{
				// OLE values store red in the low byte, so 0x0000FF is pure red. Alpha is not
				// carried, and a system color may come back as a different value.
				this.Color = System.Drawing.ColorTranslator.FromOle(value);
			}
		}

		/// <summary>
		/// Gets or sets a string that is the HTML value that represents the selected color.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		[Bindable(true)]
		public string ColorHtml
		{
			get
			{
				return System.Drawing.ColorTranslator.ToHtml(this.Color);
			}
			set
			{
				// FromHtml accepts "#RRGGBB" or a known color name; the result goes through Color,
				// so the text shows the name from GetColorName, not the string passed in.
				this.Color = System.Drawing.ColorTranslator.FromHtml(value);
			}
		}

		/// <summary>
		/// Gets or sets an integer value --DWORD-- that is an encoding of the selected color. 
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		[Bindable(true)]
		public int ColorWin32
		{
			get
			{
				return System.Drawing.ColorTranslator.ToWin32(this.Color);
			}
			set
			{
				// Win32 values use the same byte order as OLE: 0x00FF00 is pure green.
				this.Color = System.Drawing.ColorTranslator.FromWin32(value);
			}
		}
		#endregion // Color

		#region DefaultColor

		/// <summary>
		/// Gets or sets the default color to display if empty or if invalid text.
		/// </summary>
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraColorPicker_P_DefaultColor")]
		public System.Drawing.Color DefaultColor
		{
			get
			{
				return this.ColorPickerEditor.DefaultColor;
			}
			set
			{
				// The default lives on the editor, so the drop-down and the Color getter always
				// agree on the fallback.
				this.ColorPickerEditor.DefaultColor = value;

				// Dirtying the elements makes an empty or invalid text repaint with the new
				// default.
				this.ControlUIElement.DirtyChildElements( true );
			}
		}

		#endregion

		#region CustomColors

		/// <summary>
		/// Returns or sets an array of colors displayed in the color picker as user-defined shades."
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public CustomColor[] CustomColors
		{
			get 
			{
				return this.ColorPickerEditor.CustomColors;
				
			}

			set
			{
				// Setting the array rebuilds the drop-down's elements, so no dirtying is needed
				// here.
				this.ColorPickerEditor.CustomColors = value;

				// don't need to dirty the ui, the ui elements was already rebuilt based on the new
				// custom color collection
			}
		}

		#endregion 

		#region IProvidesEmbeddableEditor Implementation

		/// <summary>
		/// The embeddable editor that is provided by the component or class that implements this interface.
		/// The owning control will use this instance to interact with the end-user.
		///
		/// </summary>
		[ Browsable( false ),EditorBrowsable( EditorBrowsableState.Advanced ) ]
		[ DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden ) ]
		public EmbeddableEditorBase Editor
		{
			// Exposes the same editor instance that this control uses, so its settings carry over
			// to grids or other owners that host it.
			get{ return this.ProvidedEditor; }
		}

		#endregion

		#region UIElement

		/// <summary>
		/// The UIElement for editor (read-only)
		/// </summary>
		[ Browsable( false ) ]
		[ LocalizedDescription("LD_UltraTextEditor_P_UIElement") ]
		[LocalizedCategory("LC_Misc")]
		public UIElement UIElement
		{
			get
			{ 
				return this.ControlUIElement;
			}
		}
	#endregion

	#endregion //Properties

		#region Events

		#region ColorWin32Changed

		/// <summary>
		/// Happens when the Win32 value of the color changes.
		/// </summary>
		[LocalizedDescription("LD_UltraColorPicker_E_ColorChanged")]
		[LocalizedCategory("LC_Action")]
		public event System.EventHandler ColorWin32Changed;
	
		/// <summary>
		/// Raises the ColorWin32Changed event
		/// </summary>
		/// <param name="sender">The source of the event.</param>
		/// <param name="e">A EventArgs that contains the event data.</param>
		protected void OnColorWin32Changed(object sender, System.EventArgs e) 
		{
			if ( this.ColorWin32Changed != null)
				this.ColorWin32Changed( this, e );
		}
		#endregion

		#region ColorOleChanged

		/// <summary>
		/// Happens when the Ole value of the color changes.
		/// </summary>
		[LocalizedDescription("LD_UltraColorPicker_E_ColorChanged")]
		[LocalizedCategory("LC_Action")]
		public event System.EventHandler ColorOleChanged;
	
		/// <summary>
		/// Raises the ColorOleChanged event
		/// </summary>
		/// <param name="sender">The source of the event.</param>
		/// <param name="e">A EventArgs that contains the event data.</param>
		protected void OnColorOleChanged(object sender, System.EventArgs e) 
		{
			if ( this.ColorOleChanged != null)
				this.ColorOleChanged( this, e );
		}
		#endregion

		#region ColorHtmlChanged

		/// <summary>
		/// Happens when the Html value of the color changes.
		/// </summary>
		[LocalizedDescription("LD_UltraColorPicker_E_ColorChanged")]
		[LocalizedCategory("LC_Action")]
		public event System.EventHandler ColorHtmlChanged;
	
		/// <summary>
		/// Raises the ColorHtmlChanged event
		/// </summary>
		/// <param name="sender">The source of the event.</param>
		/// <param name="e">A EventArgs that contains the event data.</param>
		protected void OnColorHtmlChanged(object sender, System.EventArgs e) 
		{
			if ( this.ColorHtmlChanged != null)
				this.ColorHtmlChanged( this, e );
		}
		#endregion

		#region ColorChanged

		/// <summary>
		/// Happens when the color changes
		/// </summary>
		[LocalizedDescription("LD_UltraColorPicker_E_ColorChanged")]
		[LocalizedCategory("LC_Action")]
		public event System.EventHandler ColorChanged;
	
		/// <summary>
		/// Raises the ColorChanged event
		/// </summary>
		/// <param name="sender">The source of the event.</param>
		/// <param name="e">A EventArgs that contains the event data.</param>
		protected void OnColorChanged(object sender, System.EventArgs e) 
		{
			if ( this.ColorChanged != null)
				this.ColorChanged( this, e );
		}
		#endregion
		
		#endregion
	
		#region Protected/Public Methods

		#region CreateEditorWithText

		/// <summary>
		/// Overridden. Creates an instance of a ColorPickerEditor.
		/// </summary>
		/// <returns></returns>
		protected override EditorWithText CreateEditorWithText( )
		{
			return new ColorPickerEditor( );
		}

		/// <summary>
		/// Overridden. Creates an instance of a ColorPickerEditor with the specified owner.
		/// </summary>
		/// <param name="owner"></param>
		/// <returns></returns>
		protected override EditorWithText CreateEditorWithText( EmbeddableEditorOwnerBase owner )
		{
			return new ColorPickerEditor( owner );
		}

		#endregion // CreateEditorWithText

		#region CreateOwner

		/// <summary>
		/// Overridden. Creates an owner.
		/// </summary>
		/// <returns></returns>
		protected override EmbeddableEditorOwnerBase CreateOwner( )
		{
			// The owner built here passes this control's settings to the embedded editor.
			return new ColorPickerControlOwnerInfo( this );
		}
		#endregion // CreateOwner

		#region OnValueChanged

        /// <summary>
        /// Handler for when the value changes in the editor embedded in this control.
        /// </summary>
        /// <param name="sender">The object that originated the event.</param>
        /// <param name="args">Event arg object containing the event state.</param>
        protected override void OnValueChanged( object sender, System.EventArgs args )
        {
			// Only a valid, non-null editor value is shown as a color name; anything else clears
			// the text, so Color then falls back to DefaultColor.
			if ( this.ControlEditor.IsValid && null != this.ControlEditor.Value )
			{
				// Display the new color in the text portion of the combo.
				//
				this.SetText( EmbeddableColorPickerUIElement.GetColorName( (Color)this.ControlEditor.Value ) );

				// An empty edit text on a Nullable control means the user cleared the entry, so
				// Text is set to null rather than left showing the color name written just above.
				if ( string.Empty == this.ControlEditor.CurrentEditText && this.Nullable )
					this.Text = null;
			}
			else
			{
				this.Text = string.Empty;
			}

            // Fire value changed on the UltraColorPicker
            //
            this.FireValueChanged( args );
        }
        #endregion
		
		#endregion //Protected/Public Methods

		#region Private Methods

		private void OnEditorColorChanged(object sender, EventArgs e)
		{
			// One args instance is shared by all four events, and they always fire in the order
			// Color, Html, Ole, Win32. All four fire on every editor value change, even if only
			// one representation would differ.
			EventArgs e1 = new EventArgs();

			if (this.ColorChanged != null)
				this.OnColorChanged(this, e1);

			if (this.ColorHtmlChanged != null)
				this.OnColorHtmlChanged(this, e1);

			if (this.ColorOleChanged != null)
				this.OnColorOleChanged(this, e1);

			if (this.ColorWin32Changed != null)
				this.OnColorWin32Changed(this, e1);
		}
		#endregion //Private Methods


        #region Private Methods

        /// <summary>
        /// Returns null if the base class creates an editor of another type; both
        /// CreateEditorWithText overloads here return a ColorPickerEditor.
        /// </summary>
        private ColorPickerEditor ColorPickerEditor
        {
            get { return this.ControlEditor as ColorPickerEditor; }
        }

        #endregion //Private Methods
	}
	#endregion //UltraColorPicker
}
