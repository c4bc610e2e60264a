using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Infragistics.Shared;
using Infragistics.Win;
using System.Globalization;

namespace Infragistics.Win.UltraWinEditors
{
	/// <summary>
	/// A custom control that provides a virtual text box functionality
	/// with customizable borders.
	/// </summary>
	[LicenseProvider(typeof(UltraLicenseProvider))]
	[DefaultEvent("ValueChanged")]
	[ToolboxItemName("UltraTextEditor")]
	[Designer(typeof(UltraTextEditorDesigner))]
	[DefaultProperty("Text")]
	[ToolboxBitmap(typeof(UltraTextEditor))]
	public class UltraTextEditor : TextEditorControlBase, IProvidesEmbeddableEditor, IUltraLicensedComponent
	{
		#region Constants

		private const UIElementBorderStyle	DEFAULT_BORDERSTYLE			= UIElementBorderStyle.Default;
		private const EmbeddableElementDisplayStyle DEFAULT_DISPLAYSTYLE       = EmbeddableElementDisplayStyle.Standard;
		private const bool					DEFAULT_ALWAYSINEDITMODE	= false;
		private const bool					DEFAULT_ACCEPTRETURN		= false;
		private const bool					DEFAULT_WORDWRAP			= true;
		private const CharacterCasing		DEFAULT_CHARACTERCASING		= CharacterCasing.Normal;
		private const bool					DEFAULT_AUTOSIZE			= true;
		private const int					DEFAULT_MAXLENGTH			= 32767;
		private const bool					DEFAULT_MULTILINE			= false;
		private const char					DEFAULT_PASSWORDCHAR		= '\0';
		private const bool					DEFAULT_READONLY			= false;
		private const ScrollBars			DEFAULT_SCROLLBARS			= ScrollBars.None;
		private const bool					DEFAULT_TABSTOP				= true;
		private const bool					DEFAULT_USESYSTEMPASSWORDCHAR = false;
		private const bool					DEFAULT_BORDERSVISIBLE		= false;

		#endregion //Constants

		#region UIElement

		/// <summary>
		/// Returns the main <see cref="UltraTextEditorUIElement"/> of this control.
		/// </summary>
		[LocalizedDescription("LD_UltraTextEditor_P_UIElement")]
		[LocalizedCategory("LC_Misc")]
		[Browsable(false)]
		public UltraTextEditorUIElement UIElement
		{
			get{ return this.ControlUIElement as UltraTextEditorUIElement; }
		}

		#endregion UIElement

		#region Private Vars
		
		private UltraLicense license = null;
		private EditorWithTextOwner owner = null;
		private bool autoSize = true;
		private string textValue = null;
		private string htmlText = string.Empty;
		private ScrollBars scrollBars = DEFAULT_SCROLLBARS;
		private bool multiline = DEFAULT_MULTILINE;
		private char passwordCharacter = DEFAULT_PASSWORDCHAR;
		private bool wordWrap = DEFAULT_WORDWRAP;
		private bool bypassOnLeave = false;
		private Color transparentColor = Color.Transparent;
		
		private EditorWithText controlEditorRef = null;
		private EditorWithText overridingEditorRef = null;
		#endregion Private Vars

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="UltraTextEditor"/> control class.
		/// </summary>
		public UltraTextEditor()
		{
			// The licence is validated before anything else is built, so an unlicensed use fails
			// before the UI element or the editor owner exist.
			license = LicenseManager.Validate( typeof(UltraTextEditor), this ) as UltraLicense;
		
			// The UI element is created first because ControlUIElement casts mainElement, and the
			// focus and text paths below reach it through that property.
			this.mainElement = new UltraTextEditorUIElement(this);
            
			this.owner = new EditorWithTextOwner(this);

			// The editor's events are relayed so handlers on this control see edit-mode changes
			// and keystrokes raised by the embedded editor.
			this.ControlEditor.ValueChanged					+= this.ValueChangedEventHandler;
			this.ControlEditor.BeforeEnterEditMode				+= this.BeforeEnterEditModeEventHandler;
			this.ControlEditor.BeforeExitEditMode				+= this.BeforeExitEditModeEventHandler;
			this.ControlEditor.AfterEnterEditMode				+= this.AfterEnterEditModeEventHandler;
			this.ControlEditor.AfterExitEditMode				+= this.AfterExitEditModeEventHandler;
			this.ControlEditor.KeyDown					+= this.EditorKeyDownEventHandler;
			this.ControlEditor.KeyPress					+= this.EditorKeyPressEventHandler;
			this.ControlEditor.KeyUp					+= this.EditorKeyUpEventHandler;

			// The initial size is 100 by 20; with AutoSize on and Multiline off, AdjustHeight
			// later replaces the height.
			SetBoundsCore(0, 0, 100, 20, BoundsSpecified.All );
		}

		#endregion Constructor

		#region Base class overrides

		/// <summary>
		/// Returns the <see cref="UltraTextEditorUIElement"/> of this control.
		/// </summary>
		protected override ControlUIElementBase ControlUIElement
		{
			get{ return (UltraTextEditorUIElement)this.mainElement; }
		}

		#endregion Base class overrides

		#region Public Overall methods

		/// <summary>
		/// Specifies the character to use as a password for a single line UltraTextEditor.
		/// </summary>
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraTextEditor_P_PasswordChar")]
		public char PasswordChar
		{
			get
			{
				return this.passwordCharacter;
			}
			set
			{
				// Only a changed value notifies and redraws, so setting the same character again
				// does no work.
				if( value != this.passwordCharacter )
				{
					this.passwordCharacter = value;
					this.NotifyPropChange( PropertyID.PasswordChar );
					
					// The TextBox only uses the password character when it's in edit mode.
					//
					if ( this.ControlEditor.IsInEditMode )
					{
						((TextBox)this.ControlEditor.TextBox).PasswordChar = value;
					}
					else
					{
					    ((UIElement)this.UIElement).DirtyChildElements();
					}
				}
			}
		}

		/// <summary>
		/// Gets or sets a <see cref="Boolean"/> value indicating if the text box supports multiple lines of text. Set by default to false.
		/// </summary>
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraTextEditor_P_Multiline")]
		public bool Multiline
		{
			get
			{
				return this.multiline;
			}
			set
			{
				if( value != this.multiline )
				{
					// Only turning Multiline off recalculates the height; turning it on keeps
					// whatever height the control already has.
					this.multiline = value;

					// The height is only adjusted automatically when autosizing.
					//
					if ( value == false && autoSize == true )
					{
						this.AdjustHeight();
					}
					
					this.NotifyPropChange( PropertyID.Multiline );

					// The TextBox only uses the multiline property when it's in edit mode.
					//
					if ( this.ControlEditor.IsInEditMode )
					{
						((TextBoxBase)this.ControlEditor.TextBox).Multiline = value;
					}
					else
					{
					    ((UIElement)this.UIElement).DirtyChildElements();
					}
				}
			}
		}

		/// <summary>
		/// Determines if the text automatically wraps to the next line when editing.
		/// Has no affect unless <see cref="Multiline"/> is set to <b>True</b>.
		/// </summary>
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraTextEditor_P_WordWrap")]
		public bool WordWrap
		{
			get
			{
				return this.wordWrap;
			}
			set
			{
				if ( value != this.wordWrap )
				{
					// Unlike PasswordChar and Multiline, a change here outside edit mode does not
					// dirty the child elements.
					this.wordWrap = value;
					this.NotifyPropChange( PropertyID.WordWrap );

					if ( this.ControlEditor.IsInEditMode )
					{
						((TextBoxBase)this.ControlEditor.TextBox).WordWrap = value;
					}
				}
			}
		}

		#endregion Public Overall methods

		#region Public methods specific to providing the embeddable editor

		
		EmbeddableEditorBase IProvidesEmbeddableEditor.Editor
		{
			get
			{
				// The cast of this to the interface never yields null, so the null check never
				// picks the null branch.
				IProvidesEmbeddableEditor _this = 
					(IProvidesEmbeddableEditor)this;

				return _this != null ? this.ProvidedEditor :
					null;
			}
		}
		
		#endregion Public methods specific to providing the embeddable editor

		#region Protected methods

		/// <summary>
		/// Called when the control is first created
		/// </summary>
		protected override void OnCreateControl()
		{
			base.OnCreateControl ();

			// The handler is attached here rather than in the constructor, so property changes
			// made before the handle exists do not reach it.
			this.PropertyChanged += this.PropertyChangedHandler;
			
			// If autosize, adjust our height
			//
			if ( this.AutoSize && ! this.Multiline )
			{
				this.AdjustHeight();
			}

			// Hook up events that notify us if the parent's active form has been closed.
			// These are necessary to make sure that our edit mode is exited beforehand.
			//
			Form form = GetParentForm(this);
			// A control that is not yet on a form gets no Activated or Deactivate hooks, and those
			// are not added later.
			if (form != null)
			{
				form.Activated += new System.EventHandler(this.OnFormActivate);
				form.Deactivate += new System.EventHandler(this.OnFormDeactivate);
			}
			// base.OnCreateControl runs a second time here, after the hooks, so work it does runs
			// twice.
			base.OnCreateControl();
		}
		
		/// <summary>
		/// If the specified key is an input key or not.
		/// </summary>
		/// <param name="keyData">The key to test.</param>
		/// <returns>If the specified key is an input key or not.</returns>
		protected override bool IsInputKey(Keys keyData)
		{
			// Tab and Shift+Tab are input keys so the embedded editor accepts tabs.
			//
			if ( keyData == Keys.Tab || keyData == ( Keys.Tab | Keys.Shift ) )
			{
				// Tab and Shift+Tab always reach the control; OnEditorKeyDown then decides whether
				// they move focus or insert a tab.
				return true;
			}

			// Call the embedded editor's IsInputKey and return its result.
			//
			return ( (EmbeddableEditorBase)this.ControlEditor ).IsInputKey( keyData );
		}

		/// <summary>
		/// Determines if the character is an input character that the control recognizes.
		/// </summary>
		/// <param name="charCode">The character to test.</param>
		/// <returns>Returns true if the character should be sent directly to the control and not preprocessed, otherwise false. This method is used during window message preprocessing.</returns>
		protected override bool IsInputChar(char charCode)
		{
            // If the Alt key is held down then don't process it by default.
            // 
            if ( ( Control.ModifierKeys & Keys.Alt ) == Keys.Alt )
                return false;

			// Every character except those typed with Alt held goes straight to the control, so
			// Alt combinations stay free for mnemonics.
			return true;
		}

		/// <summary>
		/// Called when the control is receives focus
		/// </summary>
		/// <params name="e">Event args</params>
		protected override void OnGotFocus(System.EventArgs e)
		{
			// call the base class
			//
			base.OnGotFocus(e);

            // This flag is set while a Tab moves focus inside a UserControl, so that focusing does
            // not start editing.
            if ( this.dontEnterEditModeOnFocus )
                return;

			// Entering edit mode needs the child editor element; if the element is not built yet,
			// edit mode is not entered here.
			if ( !this.ControlEditor.IsInEditMode )
			{
				EditorWithTextUIElement editorWithTextElement = 
					this.UIElement.GetDescendant( typeof(EditorWithTextUIElement) ) as EditorWithTextUIElement;

				if( editorWithTextElement != null )
					this.ControlEditor.EnterEditMode( editorWithTextElement );

                // Leave edit mode again if the embedded text box did not receive focus.
                //
                if ( this.ControlEditor.CanFocus && !this.ControlEditor.Focused )
                {
                    // Edit mode is dropped again when the embedded text box could take focus but
                    // did not, so the control is not left editing without focus.
                    this.ControlEditor.ExitEditMode( true, true );
                }
			}
			else if ( this.ControlEditor.CanFocus && !this.ControlEditor.Focused )
			{
				// Already in edit mode: focus is passed on to the embedded text box so typing
				// reaches it.
				this.ControlEditor.Focus();
			}
		}
		
		/// <summary>
		/// Handles the control's OnEnter event.
		/// </summary>
		/// <param name="e">Event return arguments</param>
		protected override void OnEnter(System.EventArgs e)
		{
			base.OnEnter(e);
            
            // We dont want to enter edit mode whenever focus is
            // set to the control and we just wanted the element to
            // get focus.
            // 
            if ( this.dontEnterEditModeOnFocus )
                return;

            // Child elements are dirtied and, if there are none, Update forces a layout so the
            // editor element can be found just below.
            mainElement.DirtyChildElements(true);

			if ( mainElement.ChildElements.Count == 0 )
				this.Update();

			EditorWithTextUIElement editorWithTextElement = 
				this.mainElement.GetDescendant( typeof(EditorWithTextUIElement) ) as EditorWithTextUIElement;

			// The element may still be missing after Update; edit mode is then not entered.
			if( editorWithTextElement != null && !this.ControlEditor.IsInEditMode )
				this.ControlEditor.EnterEditMode( editorWithTextElement );
		}

		/// <summary>
		/// Called when focus has been removed from this control
		/// </summary>
		/// <param name="e"></param>
		protected override void OnLeave(System.EventArgs e)
		{
			// The bypassOnLeave is a flag used to keep edit mode when focus
			// moves to the underlying textbox.
			//
			if ( this.ControlEditor.IsInEditMode && !this.bypassOnLeave )
				this.ControlEditor.ExitEditMode(true, true);
			
			// repaint the control so that it will look deactivated
			//
			this.mainElement.DirtyChildElements(true);

			// call the base last
			base.OnLeave(e);
		}

		/// <summary>
		/// Insures that the caret is visible in the display area by scrolling the control content if necessary.
		/// </summary>
		public void ScrollToCaret()
		{
			((TextBoxBase)this.ControlEditor.TextBox).ScrollToCaret();
		}

		/// <summary>
		/// Determines whether or not the editor will inspect the keystrokes of the enter (return) key.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		[LocalizedDescription("LD_UltraTextEditor_P_AcceptsReturn")]
		[LocalizedCategory("LC_Behavior")]
		public bool AcceptsReturn
		{
			// AcceptsReturn and AcceptsTab are stored on ControlEditor and also copied to
			// ProvidedEditor, so both editors handle the key the same way.
			get{ return this.ControlEditor.AcceptsReturn; }
			set
			{
				if( value != this.ControlEditor.AcceptsReturn )
				{
					this.ControlEditor.AcceptsReturn = value;
					this.ProvidedEditor.AcceptsReturn = value;

					this.NotifyPropChange( PropertyID.AcceptsReturn );
				}
			}
		}

		/// <summary>
		/// Determines whether or not the editor will inspect the keystrokes of the tab key.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		[LocalizedDescription("LD_UltraTextEditor_P_AcceptsTab")]
		[LocalizedCategory("LC_Behavior")]
		public bool AcceptsTab
		{
			get{ return this.ControlEditor.AcceptsTab; }
			set
			{
				if( value != this.ControlEditor.AcceptsTab )
				{
					this.ControlEditor.AcceptsTab = value;
					this.ProvidedEditor.AcceptsTab = value;

					this.NotifyPropChange( PropertyID.AcceptsTab );
				}
			}
		}

		/// <summary>
		/// Determines what scroll bars if any are to be placed on a multi-line UltraTextEditor.
		/// </summary>
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraTextEditor_P_Scrollbars")]
		public ScrollBars Scrollbars
		{
			get
			{
				return this.scrollBars;
			}
			set
			{
				// Scrollbars is only stored and notified; the owner reads it through
				// GetTextBoxScrollBars when the text box is shown.
				if( value != this.scrollBars )
				{
					this.scrollBars = value;
					this.NotifyPropChange( PropertyID.Scrollbars );
				}
			}
		}

		#endregion Public methods specific to providing the embeddable editor

		#region Public methods

		/// <summary>
		/// The Text of this editor.
		/// </summary>
		[Bindable(BindableSupport.Yes)]
		[LocalizedCategory("LC_Data")]
		[LocalizedDescription("LD_UltraTextEditor_P_Text")]
		public override string Text
		{
			get
			{
				// Outside edit mode the getter rewrites textValue itself: null becomes NullText,
				// and the cached text is cased to match CharacterCasing.
				if ( !this.ControlEditor.IsInEditMode )
				{
					// handle the UpperCase and LowerCase properties
					//
					if ( null == this.textValue )
						this.textValue = this.NullText;
					else if ( this.CharacterCasing == CharacterCasing.Upper )
						this.textValue = this.textValue.ToUpper(System.Globalization.CultureInfo.CurrentCulture);
					else if ( this.CharacterCasing == CharacterCasing.Lower )
						this.textValue = this.textValue.ToLower(System.Globalization.CultureInfo.CurrentCulture);

					return this.textValue;
				}

			    // In edit mode the editor's Value wins and refreshes the cache; NullText is used
			    // only when both the Value and the cache are null.
			    if ( null != this.ControlEditor.Value )
			    {
				    this.textValue = this.ControlEditor.Value.ToString();
				    return this.textValue;
			    }

			    if ( null == this.textValue )
				    this.textValue = this.NullText;

			    return this.textValue;
			}
			set
			{
				// Outside edit mode the setter raises ValueChanged itself; in edit mode it sets
				// ControlEditor.Value, and the editor's own event is relied on.
				if(!this.ControlEditor.IsInEditMode)
				{
					this.textValue = value;
					// Dirty the main element so it can receive an update call.
					//
					this.mainElement.DirtyChildElements( true );
					
					this.NotifyPropChange( PropertyID.Text );
					// Fire the value changed event so that the owner is informed
					// about the new value right away.
					//
					this.FireValueChanged( new EventArgs( ) );
					this.OnTextChanged( new EventArgs( ) );
				}
				else
				{
					if ( value != null )
						this.textValue = value.ToString();
					else
						this.textValue = null;

					this.ControlEditor.Value = value;
					// Dirty the main element so it can receive an update call.
					//
					this.mainElement.DirtyChildElements( true );
					
					this.NotifyPropChange( PropertyID.Text );
					this.OnTextChanged( new EventArgs( ) );

				}
			}
		}

		/// <summary>
		/// Occurs when the <see cref="Text"/> property value changes.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		public new event EventHandler TextChanged
		{
			add
			{
				base.TextChanged += value;
			}
			remove
			{
				base.TextChanged -= value;
			}
		}

		#endregion Public methods

		#region Private methods and properties

		internal EditorWithTextUIElement EditorWithTextElement
		{
			get
			{
				return this.mainElement.GetDescendant( typeof(EditorWithTextUIElement) ) as EditorWithTextUIElement;
			}
		}

		/// <summary>
		/// Resets <br/>AcceptsTab</br> to false
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetAcceptsTab()
		{
			this.AcceptsTab = false;
		}

		/// <summary>
		/// Resets<br>AcceptsReturn</br> to false
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetAcceptsReturn()
		{
			this.AcceptsReturn = false;
		}

		/// <summary>
		/// Resets <br>Multiline</br> to false
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetMultiline()
		{
			this.Multiline = false;
			this.mainElement.DirtyChildElements();
		}

		/// <summary>
		/// Resets <br>PasswordChar</br> to nothing
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetPasswordChar()
		{
			this.PasswordChar = '\0';
			this.mainElement.DirtyChildElements();
		}

		/// <summary>
		/// Resets <br>Scrollbars</br> to none
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetScrollbars()
		{
			// This writes the field directly, so unlike the other reset methods it raises no
			// property-change notification.
			this.scrollBars = ScrollBars.None;
			this.mainElement.DirtyChildElements();
		}

		/// <summary>
		/// Resets <br>WordWrap</br> to true
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetWordWrap()
		{
			this.WordWrap = true;
			this.mainElement.DirtyChildElements();
		}

		/// <summary>
		/// Returns true if the property has been modified from its default value
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializePasswordChar()
		{
			return ( this.PasswordChar != DEFAULT_PASSWORDCHAR );
		}

		/// <summary>
		/// Returns true if the property has been modified from its default value
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeScrollbars()
		{
			return ( this.scrollBars != DEFAULT_SCROLLBARS );
		}

		/// <summary>
		/// Returns true if the property has been modified from its default value
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeWordWrap()
		{
			// Serialized only when different from the default of true, so a designer writes
			// WordWrap only when it is false.
			bool def = DEFAULT_WORDWRAP;
			return	( this.WordWrap != def );
		}	
	
		#endregion Private methods and properties

		#region IsMultiline

		/// <summary>
		/// True if this instance is a multiline editor.
		/// </summary>
		protected internal override bool IsMultiline
		{
			get
			{
				return this.Multiline;
			}
		}

		#endregion IsMultiline
		
		#region ResolveAppearance

		/// <summary>
		/// Resolves the appearance based on the settings
		/// </summary>
		/// <param name="appData">AppearanceData to be resolved</param>
		/// <param name="requestedProps">Which property to be resolved</param>
		protected internal override void ResolveControlAppearance(ref AppearanceData appData, ref AppearancePropFlags requestedProps)
		{
			// Explicit Appearance settings are merged first; each step below fills only the
			// properties that are still requested and still unset.
			if ( this.HasAppearance )
				this.Appearance.MergeData( ref appData, ref requestedProps );

			// Resolve underlying control's appearance if appearance hasn't provided those prop values

			if ( (requestedProps & AppearancePropFlags.BackColor) != 0 &&
				!appData.HasPropertyBeenSet( AppearancePropFlags.BackColor ))
			{
				appData.BackColor = this.BackColor;
				requestedProps &= ~AppearancePropFlags.BackColor;
			}

			if ( (requestedProps & AppearancePropFlags.ForeColor) != 0 &&
				!appData.HasPropertyBeenSet( AppearancePropFlags.ForeColor ))
			{
				appData.ForeColor = this.ForeColor;						    
				requestedProps &= ~AppearancePropFlags.ForeColor;
			}

			if ( (requestedProps & AppearancePropFlags.BackColorDisabled ) != 0 &&
				!appData.HasPropertyBeenSet( AppearancePropFlags.BackColorDisabled ))
			{
				// Disabled colours come from system colours and not from the control, so a
				// disabled editor follows the system theme.
				appData.BackColorDisabled = SystemColors.Control;
				requestedProps &= ~AppearancePropFlags.BackColorDisabled;
			}

			if ( ( requestedProps & AppearancePropFlags.ForeColorDisabled ) != 0 &&
				!appData.HasPropertyBeenSet( AppearancePropFlags.ForeColorDisabled ))
			{
				appData.ForeColorDisabled = SystemColors.ControlDark;
				requestedProps &= ~AppearancePropFlags.ForeColorDisabled;
			}

			if( (requestedProps & AppearancePropFlags.BorderColor ) != 0 &&
				!appData.HasPropertyBeenSet( AppearancePropFlags.BorderColor ))
			{
				// Border colour falls back to the fore colour, not to a system colour.
				appData.BorderColor = this.ForeColor;
				requestedProps &= ~AppearancePropFlags.BorderColor;
			}

			if( (requestedProps & AppearancePropFlags.ImageBackground ) != 0 &&
				!appData.HasPropertyBeenSet( AppearancePropFlags.ImageBackground ))
			{
				// only set it if it hasn't been specifically set to null... this
				// means that we only want to pull the value from the container
				// if the appearance's image background value is not being provided.
				//
				if ( null == appData.ImageBackground )
					appData.ImageBackground = this.BackgroundImage;

				requestedProps &= ~AppearancePropFlags.ImageBackground;
			}

			// Control's Cursor and Appearance's Cursor properties are different.
			// 
			if ( ( requestedProps & AppearancePropFlags.Cursor )
				!= 0 && appData.HasPropertyBeenSet( AppearancePropFlags.Cursor ) )
			{
				if ( null == appData.Cursor )
					appData.Cursor = this.Cursor;

				requestedProps &= ~AppearancePropFlags.Cursor;
			}
		}

		#endregion ResolveAppearance

		#region Base Class Overrides

		#region OnEditorKeyDown
		/// <summary>
		/// Called when a key is about to be pressed 
		/// </summary>
		/// <param name="sender">Reference to the object that raised the event</param>
		/// <param name="args">Event arguments.</param>
		protected override void OnEditorKeyDown(object sender, KeyEventArgs args)
		{
			//	Call the OnKeyDown event internally so that 
			//	we fire the actual OnKeyDown event.
			this.OnKeyDown(args);
			// Once the OnKeyDown method has been processed, return if the
			// Handled property has been set to true, otherwise continue processing.
			//
			if(args.Handled)
				return;

			// Move focus when TAB and SHIFT+TAB is pressed to be 
			// consistent with built in controls.
			//
			bool exitEditMode = false;
			
			if (args.KeyData == Keys.Tab || args.KeyData == ( Keys.Tab | Keys.Shift ) )
			{
				// A multiline editor that accepts tabs keeps Tab for inserting text, so focus does
				// not move.
				if( this.Multiline && this.AcceptsTab )
					return;

				exitEditMode = true;

				// Edit mode is ended before focus moves, so the pending value is committed while
				// this control still holds focus.
				if( this.ControlEditor.IsInEditMode && !this.bypassOnLeave )
					this.ControlEditor.ExitEditMode( true, true );

				bool forward = true;
				if ( ( Control.ModifierKeys & Keys.Shift ) == Keys.Shift )
					forward = false;

				try
				{
					// Inside a user control let the dialog key processing move focus.
					//
					if ( this.Parent is UserControl )
					{
						// Focus is taken back without entering edit mode so ProcessDialogKey can
						// move to the next control inside the UserControl; the finally clears the
						// flag on every path.
						this.dontEnterEditModeOnFocus = true;

						if ( this.Focus() )
							args.Handled = this.ProcessDialogKey( args.KeyData );

						return;
					}
				}
				finally
				{
					this.dontEnterEditModeOnFocus = false;
				}

				// Outside a UserControl the control picks the next control itself, forward or
				// backward by Shift.
				this.SetFocusToNextControl( forward );
			}

			// only setup focus moving for tab keys
			//
			if( exitEditMode )
				return;
			
			// send the ControlEditor any un-consumed key strokes - no need to send tabs here.
			//
			IEmbeddableTextBoxListener editorListener = this.ControlEditor;
			
			// Only keys that were not handled and were not Tab reach the editor's own listener.
			editorListener.OnKeyDown(args);

		}
		#endregion OnEditorKeyDown

		#region OnMouseDown
		
		private void OnMouse_MouseDown( object sender, EmbeddableMouseDownEventArgs e )
		{
			try
			{
				// The flag makes the UI element skip its standard mouse handling while OnMouseDown
				// raises the public event; the finally always clears it.
				this.bypassMouseHandlingValue = true;
				this.OnMouseDown( e.MouseArgs );
			}
			finally
			{
				this.bypassMouseHandlingValue = false;
			}
		}
		
		#endregion OnMouseDown

		#region OnMouseUp

		
		private void OnMouse_MouseUp( object sender, EmbeddableMouseEventArgs e  )
		{
			try
			{
				this.bypassMouseHandlingValue = true;
			}
			finally
			{
				this.bypassMouseHandlingValue = false;
			}
		}

		#endregion OnMouseUp

		// **** [ P R O P E R T I E S ] ****

		#region About

		/// <summary>
		/// About Dialog Property
		/// </summary>
		
		[LocalizedCategory("LC_Design")]
		[LocalizedDescription("LD_UltraTextEditor_P_About")]
		[Editor(typeof(Infragistics.Shared.AboutDialogEditor), typeof(UITypeEditor))]
		[ParenthesizePropertyName(true)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DesignOnly(true)]
        public object About { get { return null; } }
		#endregion About

		#region License

		UltraLicense IUltraLicensedComponent.License
		{
			get
			{
				return this.license;
			}
			
		}
		#endregion License
		
		#region Not Supported

		
		/// <summary>
		/// Not Supported
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		public override Color BackColor
		{
			get
			{
				return base.BackColor;
			}
			set
			{
				base.BackColor = value;
				// Each override copies the value into Appearance as well, because
				// ResolveControlAppearance merges Appearance first and the copied value takes
				// precedence.
				this.Appearance.BackColor = value;
			}
		}

		/// <summary>
		/// Not Supported
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		public override Image BackgroundImage
		{
			get
			{
				return base.BackgroundImage;
			}
			set
			{
				base.BackgroundImage = value;
				this.Appearance.ImageBackground = value;
			}
		}

		/// <summary>
		/// Not Supported
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		public override Font Font
		{
			get
			{
				return base.Font;
			}
			set
			{
				base.Font = value;
				// Font parts are copied one by one into FontData; a null font leaves FontData
				// unchanged.
				if ( base.Font != null )
				{
					this.Appearance.FontData.Name = base.Font.Name;
					this.Appearance.FontData.SizeInPoints = base.Font.SizeInPoints;
					this.Appearance.FontData.Bold = base.Font.Bold ? DefaultableBoolean.True : DefaultableBoolean.False;
					this.Appearance.FontData.Italic = base.Font.Italic ? DefaultableBoolean.True : DefaultableBoolean.False;
					this.Appearance.FontData.Strikeout = base.Font.Strikeout ? DefaultableBoolean.True : DefaultableBoolean.False;
					this.Appearance.FontData.Underline = base.Font.Underline ? DefaultableBoolean.True : DefaultableBoolean.False;
				}
			}
		}

		/// <summary>
		/// Not Supported
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		public override Color ForeColor
		{
			get
			{
				return base.ForeColor;
			}
			set
			{
				base.ForeColor = value;
				this.Appearance.ForeColor = value;
			}
		}

		
		/// <summary>
		/// Not Supported
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		public override System.Windows.Forms.Cursor Cursor
		{
			get
			{
				return base.Cursor;
			}
			set
			{
				base.Cursor = value;
				this.Appearance.Cursor = value;
			}
		}

		#endregion Not Supported

		#endregion Base Class Overrides

		#region IProvidesEmbeddableEditor Members

		/// <summary>
		/// Creates an instance of an EmbeddableEditorBase derived class
		/// </summary>
		/// <returns>An EmbeddableTextBoxWithError</returns>
		protected override EditorWithText CreateEditorWithText()
		{
			return new EditorWithText();
		}
		protected override EditorWithText CreateEditorWithText( EmbeddableEditorOwnerBase owner )
		{
			return new EditorWithText(owner);
		}

		/// <summary>
		/// Called to return the owner of the Editor contained in this control, if any
		/// </summary>
		protected override EmbeddableEditorOwnerBase CreateOwner()
		{
			return new EditorWithTextOwner( this );
		}

		#endregion

		#region overridding editor

		internal void SynchControlEditor( )
		{
			// Nothing is copied until both editor references are set.
			if ( null == this.controlEditorRef || null == this.overridingEditorRef )
				return;

			this.overridingEditorRef.AcceptsReturn = this.controlEditorRef.AcceptsReturn;
			this.overridingEditorRef.AcceptsTab = this.controlEditorRef.AcceptsTab;
			this.overridingEditorRef.ScrollBars = this.controlEditorRef.ScrollBars;
		}

		#endregion // overridding editor
    }
}
