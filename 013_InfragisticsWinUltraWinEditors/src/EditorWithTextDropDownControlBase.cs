#region Using directives

using Infragistics.Shared;
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;


#endregion

namespace Infragistics.Win.UltraWinEditors
{
	/// <summary>
	/// A Control abstract base class that wraps a drop-down editor for use on a form.
	/// </summary>
	/// <remarks>
	/// <p class="body">You can use this Control class to attach an editor to the Form in the traditional manner that VB 
	/// and other Windows development environments use. This base class defines the methods, properties, styles, and 
	/// events for the Control classes that will contain it.</p>
	/// </remarks>
	public abstract class EditorWithTextDropDownControlBase : TextEditorControlBase,
		IProvidesEmbeddableEditor
	{		
        #region Constants 

        private const UIElementBorderStyle defaultBorderStyle = UIElementBorderStyle.Default;        
		private const int defaultTabIndex = 32767;
		private const ButtonAlignment defaultDropDownButtonAlignment = ButtonAlignment.Default;
		private const DropDownListAlignment defaultDropDownAlignment = DropDownListAlignment.Default;                
		private const ButtonDisplayStyle defaultDropDownButtonDisplayStyle = ButtonDisplayStyle.Always;
		private const DropDownStyle defaultDropDownStyle = DropDownStyle.Default;
		private const UIElementButtonStyle defaultButtonStyle = UIElementButtonStyle.Default;
		private const EmbeddableElementDisplayStyle defaultDisplayStyle = EmbeddableElementDisplayStyle.Default;
		private const bool defaultPassThroughDownKeyToDropDown = false;
		private const bool	defaultNullable = false;		
		internal const int LongControlWidth = 144; 
		internal const int LongControlHeight = 21; 

		#endregion //Constants
		
        #region Private Members

		private AppearanceHolder buttonAppearance = null;
		private ButtonAlignment dropDownButtonAlignment = ButtonAlignment.Default;
		private ButtonDisplayStyle dropDownButtonDisplayStyle = ButtonDisplayStyle.Always;		
		private DropDownStyle dropDownStyle = DropDownStyle.Default;		
		private UIElementButtonStyle buttonStyle = UIElementButtonStyle.Default;

		// Cached handlers hooked to the embedded editor's events
		[NonSerialized()]
		private EventHandler selectionChangeCommittedEventHandler = null;

		[NonSerialized()]
		private EventHandler selectionChangedEventHandler = null;

		[NonSerialized()]
		private System.ComponentModel.CancelEventHandler beforeDropDownEventHandler = null;

		[NonSerialized()]
		private EventHandler afterDropDownEventHandler = null;

		[NonSerialized()]
		private EventHandler afterCloseUpEventHandler = null;

		// Event handlers
		[NonSerialized()]
		private EventHandler selectionChangeCommittedHandler = null;

		[NonSerialized()]
		private EventHandler selectionChangedHandler = null;

		[NonSerialized()]
		private System.ComponentModel.CancelEventHandler beforeDropDownHandler = null;
		
		[NonSerialized()]
		private EventHandler afterDropDownHandler = null;
		
		[NonSerialized()]
		private EventHandler afterCloseUpHandler = null;
        #endregion //Private Members

        #region Events

		#region SelectionChangeCommitted

		/// <summary>
		/// Occurs when the selection is committed and
		/// how the editor is positioned for further
		/// entries.
		/// </summary>
		/// <remarks>
		/// <p class="body">The system differentiates between the SelectedIndexChanged and the SelectionChangeCommitted. For example, 
		/// when the user uses up or down arrow keys to change the selection, the system fires 
		/// SelectedIndexChanged; however, the system doesn’t fire the SelectionChangeCommitted event until 
		/// the user commits their changes by either exiting the editor or by pressing a navigation key such 
		/// as Tab, PageUp, or PageDown.</p>
		/// </remarks>
		[LocalizedDescription("LD_UltraComboEditor_E_SelectionChangeCommitted")]
		public event EventHandler SelectionChangeCommitted
		{
			add { this.selectionChangeCommittedHandler += value; }
			remove { this.selectionChangeCommittedHandler -= value; }
		}
		#endregion //SelectionChangeCommitted

		#region SelectionChanged

		/// <summary>
		/// Occurs when the value of the <see cref="EmbeddableEditorBase.Value"/> property has been changed.
		/// </summary>
		/// <remarks>
		/// <p class="body">This event, if it is observed, gets called even when the <b>Value</b> property is programmatically changed.
		/// </p>
        /// </remarks>
        [LocalizedDescription("LD_UltraComboEditor_E_SelectionChanged")]
		public event EventHandler SelectionChanged
		{
			add { this.selectionChangedHandler += value; }
			remove { this.selectionChangedHandler -= value; }
		}
		#endregion //SelectionChanged

		#region BeforeDropDown
		/// <summary>
		/// Occurs before the user interface portion of the drop-down list appears.
		/// </summary>
		/// <remarks>
		/// <p class="body">This event provides you with the opportunity to assign different properties to the dropdown 
		/// before it is displayed on the screen.</p>
		/// </remarks>
		[LocalizedDescription("LD_UltraComboEditor_E_BeforeDropDown")]
		public event System.ComponentModel.CancelEventHandler BeforeDropDown
		{
			add { this.beforeDropDownHandler += value; }
			remove { this.beforeDropDownHandler -= value; }
		}
		#endregion //BeforeDropDown

		#region AfterDropDown
		/// <summary>
		/// Occurs immediately after the user interface portion of the drop-down list appears.
		/// </summary>
		/// <remarks>
		/// <p class="body">This event is generated just after the dropdown is displayed. You can 
		/// use this notification to enable or disable controls in the dropdown or to initialize 
		/// objects used by the dropdown.</p>
		/// </remarks>
		[LocalizedDescription("LD_UltraComboEditor_E_AfterDropDown")]
		public event System.EventHandler AfterDropDown
		{
			add { this.afterDropDownHandler += value; }
			remove { this.afterDropDownHandler -= value; }
		}
		#endregion //AfterDropDown

		#region AfterCloseUp
		/// <summary>
		/// Occurs immediately after the user interface portion of the drop-down list recedes.
		/// </summary>
		[LocalizedDescription("LD_UltraComboEditor_E_AfterCloseUp")]
		public event System.EventHandler AfterCloseUp
		{
			add { this.afterCloseUpHandler += value; }
			remove { this.afterCloseUpHandler -= value; }
		}
		#endregion //AfterCloseUp		
	
        #endregion //Events

        #region Constructor
		/// <summary>
		/// Constructor.
		/// </summary>		
		protected EditorWithTextDropDownControlBase()
		{
			// Selectable lets the control take focus by click and tab, which OnGotFocus and
			// OnEnter need before they can put the embedded editor into edit mode.
			this.SetStyle( System.Windows.Forms.ControlStyles.Selectable, true );

			// The editor's events are hooked through the cached handler properties, so each
			// property always returns the same delegate instance. That lets any later unhook
			// remove exactly what was added here.
			this.ControlEditor.SelectionChanged += this.SelectionChangedEventHandler;
			this.ControlEditor.SelectionChangeCommitted += this.SelectionChangeCommittedEventHandler;
			this.ControlEditor.ValueChanged += this.ValueChangedEventHandler;			
			this.ControlEditor.BeforeDropDown += this.BeforeDropDownEventHandler;
			this.ControlEditor.AfterCloseUp += this.AfterCloseUpEventHandler;
			this.ControlEditor.AfterDropDown += this.AfterDropDownEventHandler;

			// set default bounds for this control
			this.SetBoundsCore( 0, 0, LongControlWidth, LongControlHeight, BoundsSpecified.All);
        }
        #endregion //Constructor

        #region ControlUIElement

		/// <summary>
		/// Overridden. Returns an instance of LayoutUIElement based control user interface object.
		/// </summary>
        protected override ControlUIElementBase ControlUIElement
		{
			get
			{
				if (this.mainElement == null)
					this.mainElement = new EditorWithTextDropDownControlUIElementBase(this);

				return this.mainElement as ControlUIElementBase;				
			}
		}

        #endregion //ControlUIElement

		#region Public Properties

		#region DropDownButtonDisplayStyle

		/// <summary>
		/// Indicates the circumstances when buttons should be displayed.
		/// </summary>
		[LocalizedDescription("LD_UltraComboEditor_P_ButtonDisplayStyle")]
		[LocalizedCategory("LC_Appearance")]
		public ButtonDisplayStyle DropDownButtonDisplayStyle
		{
			get
			{
				return this.dropDownButtonDisplayStyle;
			}
				
			set
			{
				if ( this.dropDownButtonDisplayStyle != value )
				{
					this.dropDownButtonDisplayStyle = value;

					// Need to call this so that the button gets repositioned accordingly.
					//
					this.ControlUIElement.DirtyChildElements( true );					

					this.NotifyPropChange( PropertyID.DropDownButtonDisplayStyle );
				}
			}
		}

		#endregion // DropDownButtonDisplayStyle	

		#region ButtonStyle

		/// <summary>
		/// Button style for embedded buttons
		/// </summary>
		[LocalizedDescription("LD_UltraComboEditor_P_ButtonStyle")]
		[LocalizedCategory("LC_Appearance")]
		public UIElementButtonStyle ButtonStyle
		{
			get
			{
				return this.buttonStyle;
			}
				
			set
			{
				if ( this.buttonStyle != value )
				{
					this.buttonStyle = value;

					ControlUIElement.DirtyChildElements( true );					

					this.NotifyPropChange( PropertyID.ButtonStyle );
				}
			}
		}

		#endregion // ButtonStyle

		#region DropDownButtonAlignment

		/// <summary>
		/// Determines the alignment of button within the edit area.
		/// </summary>
		[LocalizedDescription("LD_UltraComboEditor_P_ButtonAlignment")]
		[LocalizedCategory("LC_Appearance")]
		public ButtonAlignment DropDownButtonAlignment
		{
			get
			{
				return this.dropDownButtonAlignment;
			}
				
			set
			{
				if ( this.dropDownButtonAlignment != value )
				{
					this.dropDownButtonAlignment = value;
					
					((EditorWithTextAndDropDownBase)this.ControlEditor).ButtonAlignment = value;
					((EditorWithTextAndDropDownBase)this.ProvidedEditor).ButtonAlignment = value;

					// Need to call this so that the alignment takes effect and the button 
					// gets repositioned accordingly.
					//
					this.ControlUIElement.DirtyChildElements( true );					

					this.NotifyPropChange( PropertyID.DropDownButtonAlignment );
				}
			}
		}

		#endregion // DropDownButtonAlignment

		#region DropDownStyle

		/// <summary>
		/// Determines whether one can enter text into the editor.
		/// </summary>
		[LocalizedDescription("LD_UltraComboEditor_P_DropDownStyle")]
		[LocalizedCategory("LC_Behavior")]
		public virtual DropDownStyle DropDownStyle
		{
			get
			{
				return this.dropDownStyle;
			}
				
			set
			{
				if ( this.dropDownStyle != value )
				{
					this.dropDownStyle = value;

					this.ControlUIElement.DirtyChildElements( true );					

					this.NotifyPropChange( PropertyID.DropDownStyle );
				}
			}
		}

		#endregion // DropDownStyle	

        #endregion //Public Properties

		#region Base Class Overrides	

        #region Dispose

		/// <summary>
		/// Overridden; Releases the unmanaged resources used by the Component and optionally releases the managed resources.
		/// </summary>
		/// <param name="disposing">True to release both managed and unmanaged resources; false to release only unmanaged resources</param>
		protected override void Dispose( bool disposing )
		{
			if ( disposing ) 
			{
				// The main element is created lazily by ControlUIElement, so reading it here may
				// create one just to dispose of it.
				if (!this.ControlUIElement.Disposed)
					this.ControlUIElement.Dispose();
				
				base.Dispose( disposing );
			}
		}

		#endregion // Dispose

		#region IsInputKey

		/// <summary>
		/// Overridden; Determines whether the specified key is a regular input key or a special key that requires preprocessing.
		/// </summary>
		/// <param name="keyData">One of the System.Windows.Forms.Keys values.</param>
		/// <returns>true if the specified key is a regular input key; otherwise, false.</returns>
		protected override bool IsInputKey(System.Windows.Forms.Keys keyData)
		{
			switch (keyData)
			{
				// These keys are claimed as input keys so that the form does not consume them as
				// dialog keys. OnEditorKeyDown then handles F4, Escape and Tab itself. Every other
				// key is left to the editor to decide.
				case (Keys.F4):
				case (Keys.Escape):
				case (Keys.Tab):
				case (Keys.Shift | Keys.Tab):
					return true;
			}

			return this.ControlEditor.IsInputKey( keyData );
		}
		#endregion //IsInputKey

		#region IsInputChar
		/// <summary>
		/// Determines whether the specified character is a input character, filtering editing keys to ignore.
		/// </summary>
		/// <param name="charCode">The character to test.</param>
		/// <returns>True if the character is to be considered an input character.</returns>
		protected override bool IsInputChar(char charCode)
		{
			// Characters typed with the Control modifier key are left to shortcut
			// handling such as Ctrl+A, Ctrl+C, Ctrl+V, Ctrl+X and Ctrl+Z.
			// 
			if ( ( ModifierKeys & Keys.Control ) == Keys.Control )
				return false;
			return true;
		}
		#endregion //IsInputChar

		#region OnGotFocus

		/// <summary>
		/// Overridden. Raises the GotFocus event.
		/// </summary>
		/// <param name="e">An EventArgs that contains the event data.</param>
		protected override void OnGotFocus(EventArgs e)
		{
			base.OnGotFocus( e );

			// While OnEditorKeyDown refocuses the control during Tab handling, this flag stops
			// focus from re-entering edit mode straight after it was exited.
			if ( this.dontEnterEditModeOnFocus )
				return;

			if ( false == this.ControlEditor.IsInEditMode )
			{
				EditorWithTextAndDropDownUIElementBase element = this.GetPrimaryEmbeddableElement().GetDescendant( typeof( EditorWithTextAndDropDownUIElementBase ) ) as EditorWithTextAndDropDownUIElementBase;

                if (element != null)
                    this.ControlEditor.EnterEditMode(element);			
			}

			// Focus moves into the editor's own editing control. If that fails, edit mode is
			// exited with the value committed, so the control is never left in edit mode without
			// focus.
			if ( this.ControlEditor.IsInEditMode && this.ControlEditor.CanFocus )
			{
				// Focus should be set on the editing control.
				//
				if (!this.ControlEditor.Focus())
					this.ControlEditor.ExitEditMode(true, true);
			}
		}
		#endregion // OnGotFocus

		#region OnEnter

		/// <summary>
		/// Raises the Enter event.
		/// </summary>
		/// <param name="e">An EventArgs that contains the event data.</param>
		protected override void OnEnter( EventArgs e )
		{
			base.OnEnter( e );

			if ( this.dontEnterEditModeOnFocus )
				return;
		
			// add element to the list of children
			this.ControlUIElement.DirtyChildElements(true);

			// The OS can sometimes give us focus prior to the ui elements
			// being initialized. To account for this we will just force the
			// child elements to be realized.
			//
			if (((UIElement)this.ControlUIElement).ChildElements.Count == 0)
				this.Update();

			EditorWithTextAndDropDownUIElementBase element = ControlUIElement.GetDescendant( typeof( EditorWithTextAndDropDownUIElementBase ) ) as EditorWithTextAndDropDownUIElementBase;

			if ( element != null  && false == this.ControlEditor.IsInEditMode )				
				this.ControlEditor.EnterEditMode( element );
			
		}
		#endregion // OnEnter

		#region OnLeave

		/// <summary>
		/// Raises the Leave event.
		/// </summary>
		/// <param name="e">An EventArgs that contains the event data.</param>
		protected override void OnLeave( EventArgs e )
		{
			// we want to always commit the value and reset to selected text
			if ( this.ControlEditor.IsInEditMode && false == this.AlwaysInEditMode )
				this.ControlEditor.ExitEditMode(true, true);

			this.ControlUIElement.DirtyChildElements( true );

			base.OnLeave( e );
		}
		#endregion // OnLeave

        #region OnKeyDown

		/// <summary>
		/// Raises the KeyDown event.
		/// </summary>
		/// <param name="e">A KeyEventArgs that contains the event data.</param>
		protected override void OnKeyDown( KeyEventArgs e )
		{
			base.OnKeyDown( e );
			if ( e.Handled )
				return;
		}
		#endregion // OnKeyDown

        #region OnKeyPress

		/// <summary>
		/// Raises the KeyPress event.
		/// </summary>
		/// <param name="e">A KeyPressEventArgs that contains the event data.</param>
		protected override void OnKeyPress( KeyPressEventArgs e )
		{
			base.OnKeyPress( e );
			if ( e.Handled )
				return;
		}
        #endregion // OnKeyPress

		#endregion // Base Class Overrides

		#region Methods

		#region DropDown
		/// <summary>
		/// Displays the drop-down list.
		/// </summary>
		/// <returns>True if the drop-down was displayed; false if the editor is not in edit mode or the drop-down could not be displayed.</returns>
		public bool DropDown()
		{
            // focus the control if not focused
            this.Focus();
           
			// the editor can be not in edit mode if the editor is 
			// set to not always have an embedded text box
			if (!this.ControlEditor.IsInEditMode)
				return false;

			return this.ControlEditor.DropDown();

		}
		#endregion // DropDown

		#region CloseUp
		/// <summary>
		/// Hides the drop-down list.
		/// </summary>
		public void CloseUp()
		{
			if (!this.ControlEditor.IsInEditMode)
				return;

			this.ControlEditor.CloseUp();

			return;
		}
		#endregion // CloseUp

		#endregion // Methods
		#region Properties
		#region Value

		/// <summary>
		/// The control's current value.
		/// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Bindable(BindableSupport.Yes)]
		[Category("Data")]
		[Description("Gets/sets the control's current value")]
        [Browsable(false)]
		public object Value
		{
			set
			{
				// The setter stores only the display text converted from the value, so the getter
				// returns that string, not the object that was assigned.
				this.Text = this.ControlEditor.DataValueToText(value, this.Owner, null);

				this.NotifyPropChange( PropertyID.Value );
			}
			get
			{
				return this.Text;
			}
		}
		#endregion // Value
		#endregion // Properties
		#region Internal
		#region TextChanged

		/// <summary>
		/// Occurs after the Text property value has been changed.
		/// </summary>
		[Browsable( false )]
		[EditorBrowsable( EditorBrowsableState.Never )]
		public new event EventHandler TextChanged
		{
			add { base.TextChanged += value; }
			remove { base.TextChanged -= value; }
		}
		#endregion // TextChanged
		#region ButtonStyleResolved
		internal UIElementButtonStyle ButtonStyleResolved
		{
			get
			{
				// Default resolves to the XP command-button style, which is how an unset
				// ButtonStyle is drawn.
				if ( this.buttonStyle == UIElementButtonStyle.Default )
					return UIElementButtonStyle.WindowsXPCommandButton;

				return this.buttonStyle;
			}
		}
		#endregion // ButtonStyleResolved
		#endregion // Internal
		#region Private

		#region ResetDropDownButtonAlignment
		/// <summary>
		/// Resets the DropDownButtonAlignment property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetDropDownButtonAlignment()
		{
			this.DropDownButtonAlignment = ButtonAlignment.Default;
		}
		#endregion // ResetDropDownButtonAlignment

		#region ResetDropDownButtonDisplayStyle
		/// <summary>
		/// Resets the DropDownButtonDisplayStyle property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetDropDownButtonDisplayStyle()
		{
			// This writes the field directly, so unlike the property setter it raises no
			// property-change notification.
			this.dropDownButtonDisplayStyle = ButtonDisplayStyle.Always;
			this.ControlUIElement.DirtyChildElements( true );
		}
		#endregion // ResetDropDownButtonDisplayStyle

		#region ResetButtonStyle
		/// <summary>
		/// Resets the ButtonStyle property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetButtonStyle()
		{
			this.buttonStyle = UIElementButtonStyle.Default;
			this.ControlUIElement.DirtyChildElements( true );
		}
		#endregion // ResetButtonStyle

		#region ShouldSerializeDropDownButtonAlignment
		/// <summary>
		/// Returns whether the DropDownButtonAlignment property should be persisted. 
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeDropDownButtonAlignment()
		{
			return this.dropDownButtonAlignment != ButtonAlignment.Default;
		}
		#endregion // ShouldSerializeDropDownButtonAlignment

		#region ShouldSerializeDropDownButtonDisplayStyle
		/// <summary>
		/// Returns whether the DropDownButtonDisplayStyle property should be persisted. 
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeDropDownButtonDisplayStyle()
		{
			return this.dropDownButtonDisplayStyle != ButtonDisplayStyle.Always;
		}
		#endregion // ShouldSerializeDropDownButtonDisplayStyle

		#region ShouldSerializeButtonStyle
		/// <summary>
		/// Returns whether the ButtonStyle property should be persisted. 
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeButtonStyle()
		{
			return this.buttonStyle != UIElementButtonStyle.Default;
		}
		#endregion // ShouldSerializeButtonStyle

		#region ForceOnLeave
		// Runs the leave processing so that the editor's value gets committed.
		//
		internal void ForceOnLeave()
		{
			this.OnLeave(new EventArgs());
		}
		#endregion // ForceOnLeave

		#region ResolveButtonAppearance
		/// <summary>
		/// Resolves the button appearance based on this and it's owner's APPC is appropriate.
		/// </summary> 
		/// <param name="appearance">Appearance Structure</param>
		/// <param name="requestedProps">Indicates which structure properties based on initial options.</param>
		public void ResolveButtonAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			// merge in the button appearance
			if ( this.HasButtonAppearance )
				this.ButtonAppearance.MergeData( ref appearance, ref requestedProps );

			// fall back to the system defaults for whatever is still unresolved
			//
			if ( 0 != ( requestedProps & AppearancePropFlags.BackColor ) 
				&& !appearance.HasPropertyBeenSet( AppearancePropFlags.BackColor ) )
			{
				appearance.BackColor = SystemColors.Control;
				requestedProps &= ~AppearancePropFlags.BackColor;
			}

			if ( 0 != ( requestedProps & AppearancePropFlags.BackColorDisabled ) 
				&& !appearance.HasPropertyBeenSet( AppearancePropFlags.BackColorDisabled ) )
			{
				appearance.BackColorDisabled = SystemColors.Control;
				requestedProps &= ~AppearancePropFlags.BackColorDisabled;
			}

			if ( 0 != ( requestedProps & AppearancePropFlags.ForeColor ) 
				&& !appearance.HasPropertyBeenSet( AppearancePropFlags.ForeColor ) )
			{
				appearance.ForeColor = SystemColors.ControlText;
				requestedProps &= ~AppearancePropFlags.ForeColor;
			}

			if ( 0 != ( requestedProps & AppearancePropFlags.ForeColorDisabled ) 
				&& !appearance.HasPropertyBeenSet( AppearancePropFlags.ForeColorDisabled ) )
			{
				appearance.ForeColorDisabled = SystemColors.ControlDark;
				requestedProps &= ~AppearancePropFlags.ForeColorDisabled;
			}

			if ( 0 != ( requestedProps & AppearancePropFlags.BorderColor ) 
				&& !appearance.HasPropertyBeenSet( AppearancePropFlags.BorderColor ) )
			{
				appearance.BorderColor = SystemColors.WindowText;
				requestedProps &= ~AppearancePropFlags.BorderColor;
			}

			if ( 0 != ( requestedProps & AppearancePropFlags.BorderAlpha ) 
				&& !appearance.HasPropertyBeenSet( AppearancePropFlags.BorderAlpha ) )
			{
				appearance.BorderAlpha = Alpha.Opaque;
				requestedProps &= ~AppearancePropFlags.BorderAlpha;
			}

			if ( 0 != ( requestedProps & AppearancePropFlags.TextHAlign ) 
				&& !appearance.HasPropertyBeenSet( AppearancePropFlags.TextHAlign ) )
			{
				appearance.TextHAlign = HAlign.Center;
				requestedProps &= ~AppearancePropFlags.TextHAlign;
			}

			if ( 0 != ( requestedProps & AppearancePropFlags.TextVAlign ) 
				&& !appearance.HasPropertyBeenSet( AppearancePropFlags.TextVAlign ) )
			{
				appearance.TextVAlign = VAlign.Middle;
				requestedProps &= ~AppearancePropFlags.TextVAlign;
			}

			if ( 0 != ( requestedProps & AppearancePropFlags.ImageHAlign ) 
				&& !appearance.HasPropertyBeenSet( AppearancePropFlags.ImageHAlign ) )
			{
				appearance.ImageHAlign = HAlign.Center;
				requestedProps &= ~AppearancePropFlags.ImageHAlign;
			}

			if ( 0 != ( requestedProps & AppearancePropFlags.ImageVAlign ) 
				&& !appearance.HasPropertyBeenSet( AppearancePropFlags.ImageVAlign ) )
			{
				appearance.ImageVAlign = VAlign.Middle;
				requestedProps &= ~AppearancePropFlags.ImageVAlign;
			}

			// Whatever is still requested after the button defaults falls through to the control's
			// appearance.
			this.ResolveControlAppearance( ref appearance, ref requestedProps );
      }
		#endregion // ResolveButtonAppearance

        #region ButtonAppearance

		/// <summary>
        /// Returns or sets the appearance structure containing the attributes applied to the control's drop-down button.
		/// </summary>
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraComboEditor_P_ButtonAppearance")]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
		public AppearanceBase ButtonAppearance
		{
			get
			{
				// if this is the first time, intialize the appearance holder.
				//
				if ( null == this.buttonAppearance )
				{					
					this.buttonAppearance = new AppearanceHolder();
					// SubObjectPropChanged is hooked once, when the holder is created, so later
					// changes inside the appearance reach the control.
					this.buttonAppearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				return this.buttonAppearance.Appearance;
			}
			
			set
			{
				// The holder is reassigned only when it is missing, holds no appearance, or holds
				// a different one. Setting the same instance again does not cause a repaint.
				if ( null == this.buttonAppearance  ||
					 false == this.buttonAppearance.HasAppearance ||
					 value != this.buttonAppearance.Appearance )
				{
					// onDemand initialization
					if ( null == this.buttonAppearance  )
					{					
						this.buttonAppearance = new AppearanceHolder();
						this.buttonAppearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
					}                   
                
					this.buttonAppearance.Appearance = value;					
				
					this.ControlUIElement.Invalidate();
				}
			}
		}
		#endregion // ButtonAppearance

        #region HasButtonAppearance
		/// <summary>
		/// Gets a value indicating whether a ButtonAppearance object has been created.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasButtonAppearance
		{
			get
			{
				return	null != this.buttonAppearance;
			}
		}
		#endregion // HasButtonAppearance

		#region ShouldSerializeButtonAppearance
		/// <summary>
		/// Returns whether the ButtonAppearance property should be persisted. 
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeButtonAppearance()
		{
			return this.HasButtonAppearance && this.buttonAppearance.ShouldSerialize();
		}
		#endregion // ShouldSerializeButtonAppearance

		#region ResetButtonAppearance

		/// <summary>
		/// Resets the Appearance to its default values
		/// </summary>               
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetButtonAppearance()
		{
			if ( this.HasButtonAppearance )
			{
				this.buttonAppearance.Reset();
				this.ControlUIElement.DirtyChildElements();
			}
		}
		#endregion // ResetButtonAppearance
		#endregion // Private

		#region Private Instance Methods

		#region OnSelectionChangeCommitted

		/// <summary>
		/// Event fired by the embedded editor. Notifies the control that the selection has been committed in its internal editor.
		/// </summary>
		/// <param name="sender">The originator of the event.</param>
		/// <param name="args">Event arguments.</param>		
		protected virtual void OnSelectionChangeCommitted(object sender, EventArgs args)
		{
			this.FireSelectionChangeCommitted( args );
		}
		#endregion // OnSelectionChangeCommitted

		#region FireSelectionChangeCommitted
		/// <summary>
		/// Raises the SelectionChangeCommitted event.
		/// </summary>
		/// <param name="e">An EventArgs that contains the event data.</param>
		protected internal virtual void FireSelectionChangeCommitted( EventArgs e )
		{
			if (this.selectionChangeCommittedHandler == null)
				return;
			this.selectionChangeCommittedHandler( this, e );
		}
		#endregion // FireSelectionChangeCommitted

		#region SelectionChangeCommittedEventHandler
		/// <summary>
		/// Returns an event handler for the SelectionChangeCommitted event.
		/// </summary>
		protected EventHandler SelectionChangeCommittedEventHandler
		{
			get
			{
				if ( this.selectionChangeCommittedEventHandler == null)
					this.selectionChangeCommittedEventHandler = new EventHandler( this.OnSelectionChangeCommitted );

				return this.selectionChangeCommittedEventHandler;
			}
		}
		#endregion // SelectionChangeCommittedEventHandler

		#region SelectionChangedEventHandler
		/// <summary>
		/// Returns an event handler for the SelectionChanged event.
		/// </summary>
		protected EventHandler SelectionChangedEventHandler
		{
			get
			{
				if ( this.selectionChangedEventHandler == null)
					this.selectionChangedEventHandler = new EventHandler( this.OnSelectionChanged );

				return this.selectionChangedEventHandler;
			}
		}
		#endregion // SelectionChangedEventHandler

		#region OnSelectionChanged

		/// <summary>
		/// Event fired by the embedded editor. Notifies the control that the SelectionChanged event has fired for its internal editor.
		/// </summary>
		/// <param name="sender">The originator of the event.</param>
		/// <param name="args">Event arguments.</param>		
		protected virtual void OnSelectionChanged(object sender, EventArgs args)
		{
			this.FireSelectionChanged( args );
		}
		#endregion // OnSelectionChanged

		#region FireSelectionChanged
		/// <summary>
		/// Raises the SelectionChanged event.
		/// </summary>
		/// <param name="e">An EventArgs that contains the event data.</param>
		protected internal virtual void FireSelectionChanged( EventArgs e )
		{
			if (this.selectionChangedHandler == null)
				return;
			this.selectionChangedHandler( this, e );
		}
		#endregion // FireSelectionChanged
		
		#region OnValueChanged
		
		/// <summary>
		/// Called when the ValueChanged event is fired by the embedded editor.
		/// </summary>
		/// <param name="sender">The originator of the event.</param>
		/// <param name="args">Event arguments.</param>
        protected override void OnValueChanged(object sender, EventArgs args)
		{
			if (this.ControlEditor.IsValid && this.ControlEditor.Value != null)
			{
				// The control's text is taken from the editor's value converted to display text.
				// When the edit text is empty and Nullable is set, the text is reset to null
				// afterward, so an empty entry reads as no value rather than an empty string.
				this.SetText(this.ControlEditor.DataValueToText(this.ControlEditor.Value, this.Owner, null));
				if (this.ControlEditor.CurrentEditText == string.Empty && this.Nullable == true)
					this.SetText(null);
			}
			else
				this.Text = string.Empty;


			// ValueChanged is raised only after Text is updated, so handlers read text that
			// matches the new value.
			this.FireValueChanged(args);
		}
		#endregion // OnValueChanged


		#region OnBeforeDropDown

		/// <summary>
		/// Called when the BeforeDropDown event is fired by the embedded editor.		
		/// </summary>
		/// <param name="sender">The originator of the event.</param>
		/// <param name="args">Event arguments.</param>
		protected virtual void OnBeforeDropDown(object sender, System.ComponentModel.CancelEventArgs args)
		{
			this.FireBeforeDropDown( args );
		}
		#endregion // OnBeforeDropDown

		#region OnAfterDropDown

		/// <summary>
		/// Called when the AfterDropDown event is fired by the embedded editor.		
		/// </summary>
		/// <param name="sender">The originator of the event.</param>
		/// <param name="args">Event arguments.</param>
		protected virtual void OnAfterDropDown(object sender, EventArgs args)
		{
			this.FireAfterDropDown( args );
		}
		#endregion // OnAfterDropDown
		
		#region OnAfterCloseUp

		/// <summary>
		/// Called when the AfterCloseUp event is fired by the embedded editor.		
		/// </summary>
		/// <param name="sender">The originator of the event.</param>
		/// <param name="args">Event arguments.</param>
		protected virtual void OnAfterCloseUp(object sender, EventArgs args)
		{
			this.FireAfterCloseUp( args );
		}
		#endregion // OnAfterCloseUp

		#region FireBeforeDropDown
		/// <summary>
		/// Raises the BeforeDropDown event.
		/// </summary>
		/// <param name="e">An EventArgs that contains the event data.</param>
		protected internal virtual void FireBeforeDropDown( System.ComponentModel.CancelEventArgs e )
		{
			if (this.beforeDropDownHandler == null)
				return;
			this.beforeDropDownHandler( this, e );
		}
		#endregion // FireBeforeDropDown

		#region FireAfterDropDown
		/// <summary>
		/// Raises the AfterDropDown event.
		/// </summary>
		/// <param name="e">An EventArgs that contains the event data.</param>
		protected internal virtual void FireAfterDropDown( System.EventArgs e )
		{
			if (this.afterDropDownHandler == null)
				return;
			this.afterDropDownHandler( this, e );
		}
		#endregion // FireAfterDropDown

		#region FireAfterCloseUp
		/// <summary>
		/// Raises the AfterCloseUp event.
		/// </summary>
		/// <param name="e">An EventArgs that contains the event data.</param>
		protected internal virtual void FireAfterCloseUp( System.EventArgs e )
		{
			if (this.afterCloseUpHandler == null)
				return;
			this.afterCloseUpHandler( this, e );
		}
		#endregion // FireAfterCloseUp


		#region BeforeDropDownEventHandler

		/// <summary>
		/// Returns an event handler for the BeforeDropDown event.
		/// </summary>
		protected System.ComponentModel.CancelEventHandler BeforeDropDownEventHandler
		{
			get
			{
				if ( this.beforeDropDownEventHandler == null)
					this.beforeDropDownEventHandler = new CancelEventHandler( this.OnBeforeDropDown );

				return this.beforeDropDownEventHandler;
			}
		}
		#endregion // BeforeDropDownEventHandler
		
		#region AfterDropDownEventHandler

		/// <summary>
		/// Returns an event handler for the AfterDropDown event.
		/// </summary>
		protected EventHandler AfterDropDownEventHandler
		{
			get
			{
				if ( this.afterDropDownEventHandler == null)
					this.afterDropDownEventHandler = new EventHandler( this.OnAfterDropDown );

				return this.afterDropDownEventHandler;
			}
		}
		#endregion // AfterDropDownEventHandler

		#region AfterCloseUpEventHandler

		/// <summary>
		/// Returns an event handler for the AfterCloseUp event.
		/// </summary>
		protected EventHandler AfterCloseUpEventHandler
		{
			get
			{
				if ( this.afterCloseUpEventHandler == null)
					this.afterCloseUpEventHandler = new EventHandler( this.OnAfterCloseUp );

				return this.afterCloseUpEventHandler;
			}
		}
		#endregion // AfterCloseUpEventHandler


		#region OnEditorKeyDown
		/// <summary>
		/// Raises the KeyDown event.
		/// </summary>
		/// <param name="sender">Key event sender.</param>
		/// <param name="args">Key event arguments.</param>
		protected override void OnEditorKeyDown( object sender, KeyEventArgs args )		
		{
			// Control-level KeyDown handlers run first, and setting Handled there suppresses all
			// of the built-in key handling below.
			this.OnKeyDown( args );

			if ( args.Handled )
				return;

			// toggle the dropdown on F4
			if ( args.KeyData == Keys.F4 )
			{
				if (this.ControlEditor.IsDroppedDown)
					this.ControlEditor.CloseUp();
				else
					this.ControlEditor.DropDown();

				return;
			}	
			
			// close the dropdown on escape if we are dropped down
			if ( args.KeyData == Keys.Escape && this.ControlEditor.IsDroppedDown)
				this.ControlEditor.CloseUp();

			// Move focus to the next or the previous control as appropriate.
			//
			bool dontExitEditMode = false;
			// Tab is handled entirely here, and dontExitEditMode keeps it from being forwarded to
			// the editor at the end of the method.
			if ( Keys.Tab == args.KeyData || ( Keys.Tab | Keys.Shift ) == args.KeyData )
			{
				dontExitEditMode = true;

				// Exit edit mode before changing the focus.
				//
				if ( this.ControlEditor.IsInEditMode && ! AlwaysInEditMode )
					this.ControlEditor.ExitEditMode( true, true );

				bool forward = true;
				if ( Keys.None != ( ModifierKeys & Keys.Shift ) )
					forward = false;

				try
				{
					// Inside a UserControl, focus is brought back to this control with edit-mode
					// entry suppressed, and ProcessDialogKey moves to the next control. The
					// finally block clears the flag on every path out, including the early
					// returns.
					if ( this.Parent is UserControl )
					{
						this.dontEnterEditModeOnFocus = true;
						// If focus cannot be regained, the Tab key is dropped without moving
						// focus, and the finally block still clears the suppression flag.
						if ( ! this.Focus( ) )
							return;
						
						// Set Handled to true to prevent any further processing of tab key message.
						// 
						args.Handled = this.ProcessDialogKey( args.KeyData );
						return;
					}
				}
				finally
				{
					this.dontEnterEditModeOnFocus = false;
				}

				// Outside a UserControl, focus moves directly, forward or backward depending on
				// Shift.
				this.SetFocusToNextControl( forward );
			}

			// Only forward the message to the embedded editor if we haven't already handled it. And don't
			// forward the Tab key event to the editor as we handle it here.
			//
			if ( ! dontExitEditMode )
				((IEmbeddableTextBoxListener)this.ControlEditor).OnKeyDown( args );
		}
		#endregion // OnEditorKeyDown

		#endregion // Private Instance Methods

		#region Overrides

		// The background image, color, font, foreground color, cursor and other such
		// appearance properties of the control are kept in the appearance holder.
		// These overrides sync the control's appearance with whatever property was
		// set on the control.
		// 
		/// <summary>
		/// Overridden. Gets or sets the background color for the control.
		/// </summary>
		[EditorBrowsable( EditorBrowsableState.Never )]
		[Browsable( false )]
		public override Color BackColor 
		{ 
			get { return base.BackColor; }
			set
			{
				base.BackColor = value;
				// Each of these overrides also writes the value into the control's appearance,
				// because drawing resolves its colors, image, font and cursor from there.
				this.Appearance.BackColor = value;
			}
		}

		/// <summary>
		/// Overridden. Gets or sets the background image for the control.
		/// </summary>
		[Browsable( false )]
		[EditorBrowsable( EditorBrowsableState.Never )]
		public override Image BackgroundImage
		{
			get { return base.BackgroundImage; }
			set
			{
				base.BackgroundImage = value;
				this.Appearance.ImageBackground = value;
			}
		}

		/// <summary>
		/// Overridden. Gets or sets the font of the text displayed by the control.
		/// </summary>
		[Browsable( false )]
		[EditorBrowsable( EditorBrowsableState.Never )]
		public override Font Font
		{
			get { return base.Font; }
			set
			{
				base.Font = value;

				// The font is read back from the base after setting it, so that a null assignment
				// copies the inherited font that the control ends up using. The appearance font is
				// left unchanged only if that read-back is also null.
				value = base.Font;
				if ( null != value )
				{
					this.Appearance.FontData.Name = value.Name;
					this.Appearance.FontData.SizeInPoints = value.SizeInPoints;
					this.Appearance.FontData.Bold = value.Bold ? DefaultableBoolean.True : DefaultableBoolean.False;
					this.Appearance.FontData.Italic = value.Italic ? DefaultableBoolean.True : DefaultableBoolean.False;
					this.Appearance.FontData.Strikeout = value.Strikeout ? DefaultableBoolean.True : DefaultableBoolean.False;
					this.Appearance.FontData.Underline = value.Underline ? DefaultableBoolean.True : DefaultableBoolean.False;
				}
			}
		}

		/// <summary>
		/// Overridden. Gets or sets the foreground color of textual data displayed by the control.
		/// </summary>
		[Browsable( false )]
		[EditorBrowsable( EditorBrowsableState.Never )]
		public override Color ForeColor
		{
			get { return base.ForeColor; }
			set
			{
				base.ForeColor = value;
				this.Appearance.ForeColor = value;
			}
		}

		/// <summary>
		/// Overridden. Gets or sets the cursor that is displayed when the mouse pointer is over the control.
		/// </summary>
		[Browsable( false )]
		[EditorBrowsable( EditorBrowsableState.Never )]
		public override System.Windows.Forms.Cursor Cursor
		{
			get { return base.Cursor; }
			set
			{
				base.Cursor = value;
				this.Appearance.Cursor = value;
			}
		}

		#endregion // Overrides

		#region CreateOwner
		
		/// <summary>
		/// Creates an owner for the editor.
		/// </summary>
		/// <returns>EmbeddableEditorOwnerBase that owns the editor being displayed.</returns>
		protected override EmbeddableEditorOwnerBase CreateOwner( )
		{
			return new EditorWithTextDropDownControlOwnerBase(this);	
		}
		#endregion // CreateOwner
    }
}
