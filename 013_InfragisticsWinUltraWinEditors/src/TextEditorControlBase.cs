using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinEditors
{
	/// <summary>
	/// Base class of the editor controls that show their value through an embedded
	/// <see cref="EditorWithText"/>: the control editor that edits in place, the provided editor
	/// that other controls embed, the owner that answers both, and the editor's events passed on
	/// as the control's own.
	/// </summary>
	public abstract class TextEditorControlBase : UltraControlBase
	{
		#region Member Vars

		/// <summary>The control's main element.</summary>
		protected ControlUIElementBase mainElement = null;

		/// <summary>Set while the control's own mouse messages are passed on as events.</summary>
		protected bool bypassMouseHandlingValue = false;

		/// <summary>Set while focus moves without starting edit mode.</summary>
		protected bool dontEnterEditModeOnFocus = false;

		private EditorWithText controlEditor = null;
		private EditorWithText providedEditor = null;
		private EmbeddableEditorOwnerBase owner = null;
		private AppearanceHolder appearanceHolder = null;
		private bool alwaysInEditMode = false;
		private bool nullable = true;
		private string nullText = string.Empty;
		private bool readOnly = false;
		private int maxLength = 32767;
		private CharacterCasing characterCasing = CharacterCasing.Normal;
		private ImageList imageList = null;
		private Color imageTransparentColor = Color.Transparent;
		private UIElementBorderStyle borderStyle = UIElementBorderStyle.Default;
		private EmbeddableElementDisplayStyle displayStyle = EmbeddableElementDisplayStyle.Default;

		#endregion Member Vars

		#region Events

		/// <summary>Raised when the value of the control changes.</summary>
		public event EventHandler ValueChanged;

		/// <summary>Raised before the control enters edit mode.</summary>
		public event CancelEventHandler BeforeEnterEditMode;

		/// <summary>Raised after the control entered edit mode.</summary>
		public event EventHandler AfterEnterEditMode;

		/// <summary>Raised before the control leaves edit mode.</summary>
		public event BeforeExitEditModeEventHandler BeforeExitEditMode;

		/// <summary>Raised after the control left edit mode.</summary>
		public event EventHandler AfterExitEditMode;

		#endregion Events

		#region Editors and owner

		/// <summary>The editor that edits the control's own value.</summary>
		[Browsable(false)]
		public EditorWithText ControlEditor
		{
			get
			{
				if ( this.controlEditor == null )
					this.controlEditor = this.CreateEditorWithText();
				return this.controlEditor;
			}
		}

		/// <summary>The editor that the control provides to others, answered by the control's owner.</summary>
		[Browsable(false)]
		public EditorWithText ProvidedEditor
		{
			get
			{
				if ( this.providedEditor == null )
					this.providedEditor = this.CreateEditorWithText( this.Owner );
				return this.providedEditor;
			}
		}

		/// <summary>The editor that the control provides to others.</summary>
		[Browsable(false)]
		public EmbeddableEditorBase Editor
		{
			get { return this.ProvidedEditor; }
		}

		/// <summary>The owner that answers the editors' questions for this control.</summary>
		[Browsable(false)]
		public EmbeddableEditorOwnerBase Owner
		{
			get
			{
				if ( this.owner == null )
					this.owner = this.CreateOwner();
				return this.owner;
			}
		}

		/// <summary>Creates the control editor.</summary>
		protected abstract EditorWithText CreateEditorWithText();

		/// <summary>Creates the provided editor for the owner.</summary>
		protected abstract EditorWithText CreateEditorWithText( EmbeddableEditorOwnerBase owner );

		/// <summary>Creates the owner.</summary>
		protected abstract EmbeddableEditorOwnerBase CreateOwner();

		/// <summary>The embedded editor element of the control.</summary>
		protected EmbeddableUIElementBase GetPrimaryEmbeddableElement()
		{
			return this.ControlUIElement.GetDescendant( typeof( EmbeddableUIElementBase ) ) as EmbeddableUIElementBase;
		}

		internal UIElement GetEditorUIElement()
		{
			return this.ControlUIElement;
		}

		/// <summary>Called when the control's main element creates the embedded editor element.</summary>
		protected internal virtual void OnEmbeddableElementCreated( EmbeddableUIElementBase element )
		{
		}

		/// <summary>Hooks the control to a newly created editor element.</summary>
		internal void WireEditorWithTextEvents( EditorWithTextUIElement element )
		{
			this.OnEmbeddableElementCreated( element );
		}

		#endregion Editors and owner

		#region Editor event handlers

		protected EventHandler ValueChangedEventHandler { get { return new EventHandler( this.OnValueChanged ); } }

		protected CancelEventHandler BeforeEnterEditModeEventHandler { get { return new CancelEventHandler( this.OnEditorBeforeEnterEditMode ); } }

		protected BeforeExitEditModeEventHandler BeforeExitEditModeEventHandler { get { return new BeforeExitEditModeEventHandler( this.OnEditorBeforeExitEditMode ); } }

		protected EventHandler AfterEnterEditModeEventHandler { get { return new EventHandler( this.OnEditorAfterEnterEditMode ); } }

		protected EventHandler AfterExitEditModeEventHandler { get { return new EventHandler( this.OnEditorAfterExitEditMode ); } }

		protected KeyEventHandler EditorKeyDownEventHandler { get { return new KeyEventHandler( this.OnEditorKeyDown ); } }

		protected KeyPressEventHandler EditorKeyPressEventHandler { get { return new KeyPressEventHandler( this.OnEditorKeyPress ); } }

		protected KeyEventHandler EditorKeyUpEventHandler { get { return new KeyEventHandler( this.OnEditorKeyUp ); } }

		protected SubObjectPropChangeEventHandler SubObjectPropChangeHandler
		{
			get { return new SubObjectPropChangeEventHandler( this.OnSubObjectPropChanged ); }
		}

		/// <summary>A sub-object of the control, such as an appearance, changed: the control redraws.</summary>
		protected virtual void OnSubObjectPropChanged( PropChangeInfo propChange )
		{
			if ( this.mainElement != null )
				this.mainElement.DirtyChildElements( true );
		}

		protected Infragistics.Win.PropertyChangedEventHandler PropertyChangedHandler
		{
			get { return new Infragistics.Win.PropertyChangedEventHandler( this.OnControlPropertyChanged ); }
		}

		/// <summary>The control editor's value changed.</summary>
		protected virtual void OnValueChanged( object sender, EventArgs args )
		{
			this.FireValueChanged( args );
		}

		/// <summary>A key went down in the control editor.</summary>
		protected virtual void OnEditorKeyDown( object sender, KeyEventArgs args )
		{
			this.OnKeyDown( args );
		}

		private void OnEditorKeyPress( object sender, KeyPressEventArgs args ) { this.OnKeyPress( args ); }

		private void OnEditorKeyUp( object sender, KeyEventArgs args ) { this.OnKeyUp( args ); }

		private void OnEditorBeforeEnterEditMode( object sender, CancelEventArgs e )
		{
			if ( this.BeforeEnterEditMode != null )
				this.BeforeEnterEditMode( this, e );
		}

		private void OnEditorBeforeExitEditMode( object sender, BeforeExitEditModeEventArgs e )
		{
			if ( this.BeforeExitEditMode != null )
				this.BeforeExitEditMode( this, e );
		}

		private void OnEditorAfterEnterEditMode( object sender, EventArgs e )
		{
			if ( this.AfterEnterEditMode != null )
				this.AfterEnterEditMode( this, e );
		}

		private void OnEditorAfterExitEditMode( object sender, EventArgs e )
		{
			if ( this.AfterExitEditMode != null )
				this.AfterExitEditMode( this, e );
		}

		private void OnControlPropertyChanged( object sender, Infragistics.Win.PropertyChangedEventArgs e )
		{
			if ( this.mainElement != null )
				this.mainElement.DirtyChildElements( true );
		}

		/// <summary>Raises <see cref="ValueChanged"/>.</summary>
		protected void FireValueChanged( EventArgs args )
		{
			if ( this.ValueChanged != null )
				this.ValueChanged( this, args );
		}

		/// <summary>The form the control is on was activated.</summary>
		protected void OnFormActivate( object sender, EventArgs e )
		{
			if ( this.mainElement != null )
				this.mainElement.DirtyChildElements( true );
		}

		/// <summary>The form the control is on was deactivated: edit mode ends.</summary>
		protected void OnFormDeactivate( object sender, EventArgs e )
		{
			if ( this.ControlEditor.IsInEditMode && !this.AlwaysInEditMode )
				this.ControlEditor.ExitEditMode( true, true );
		}

		#endregion Editor event handlers

		#region Properties

		/// <summary>Whether the control stays in edit mode.</summary>
		[DefaultValue(false)]
		public bool AlwaysInEditMode
		{
			get { return this.alwaysInEditMode; }
			set { this.alwaysInEditMode = value; }
		}

		[DefaultValue(true)]
		public bool Nullable
		{
			get { return this.nullable; }
			set { this.nullable = value; }
		}

		[DefaultValue("")]
		public string NullText
		{
			get { return this.nullText; }
			set { this.nullText = value; }
		}

		[DefaultValue(false)]
		public bool ReadOnly
		{
			get { return this.readOnly; }
			set { this.readOnly = value; }
		}

		[DefaultValue(32767)]
		public int MaxLength
		{
			get { return this.maxLength; }
			set { this.maxLength = value; }
		}

		[DefaultValue(CharacterCasing.Normal)]
		public CharacterCasing CharacterCasing
		{
			get { return this.characterCasing; }
			set { this.characterCasing = value; }
		}

		[DefaultValue(null)]
		public ImageList ImageList
		{
			get { return this.imageList; }
			set { this.imageList = value; }
		}

		public Color ImageTransparentColor
		{
			get { return this.imageTransparentColor; }
			set { this.imageTransparentColor = value; }
		}

		[DefaultValue(UIElementBorderStyle.Default)]
		public UIElementBorderStyle BorderStyle
		{
			get { return this.borderStyle; }
			set { this.borderStyle = value; }
		}

		internal UIElementBorderStyle BorderStyleResolved
		{
			get { return this.borderStyle == UIElementBorderStyle.Default ? UIElementBorderStyle.Solid : this.borderStyle; }
		}

		[DefaultValue(EmbeddableElementDisplayStyle.Default)]
		public EmbeddableElementDisplayStyle DisplayStyle
		{
			get { return this.displayStyle; }
			set { this.displayStyle = value; }
		}

		/// <summary>The appearance of the control.</summary>
		public AppearanceBase Appearance
		{
			get
			{
				if ( this.appearanceHolder == null )
					this.appearanceHolder = new AppearanceHolder();
				return this.appearanceHolder.Appearance;
			}
			set
			{
				if ( this.appearanceHolder == null )
					this.appearanceHolder = new AppearanceHolder();
				this.appearanceHolder.Appearance = value;
			}
		}

		[Browsable(false)]
		public bool HasAppearance
		{
			get { return this.appearanceHolder != null && this.appearanceHolder.HasAppearance; }
		}

		/// <summary>Whether the control's mouse messages are passed on without the standard handling.</summary>
		[Browsable(false)]
		public bool BypassMouseHandling
		{
			get { return this.bypassMouseHandlingValue; }
		}

		internal bool IsDesignMode
		{
			get { return this.DesignMode; }
		}

		/// <summary>Whether the control shows more than one line.</summary>
		protected internal virtual bool IsMultiline
		{
			get { return false; }
		}

		#endregion Properties

		#region Appearance

		/// <summary>Resolves the control's appearance: its own settings, then the control defaults.</summary>
		public void ResolveAppearance( ref AppearanceData appData, ref AppearancePropFlags requestedProps )
		{
			if ( this.HasAppearance )
				this.Appearance.MergeData( ref appData, ref requestedProps );
			this.ResolveControlAppearance( ref appData, ref requestedProps );
		}

		/// <summary>Fills in what the appearance left open from the control's colours.</summary>
		protected internal virtual void ResolveControlAppearance( ref AppearanceData appData, ref AppearancePropFlags requestedProps )
		{
			if ( ( requestedProps & AppearancePropFlags.BackColor ) != 0 && !appData.HasPropertyBeenSet( AppearancePropFlags.BackColor ) )
				appData.BackColor = this.BackColor;
			if ( ( requestedProps & AppearancePropFlags.ForeColor ) != 0 && !appData.HasPropertyBeenSet( AppearancePropFlags.ForeColor ) )
				appData.ForeColor = this.ForeColor;
		}

		#endregion Appearance

		#region Layout and focus

		/// <summary>Makes the control as tall as one line of its font.</summary>
		protected void AdjustHeight()
		{
			int borders = 2 * UIElement.BorderWidth( this.BorderStyleResolved );
			this.Height = this.Font.Height + borders + 4;
		}

		/// <summary>Sets the control's text without the control's own handling.</summary>
		protected void SetText( string text )
		{
			base.Text = text;
		}

		/// <summary>Moves the focus to the next (or previous) control in tab order.</summary>
		protected void SetFocusToNextControl( bool forward )
		{
			Control parent = this.Parent;
			if ( parent != null )
				parent.SelectNextControl( this, forward, true, true, true );
		}

		internal bool IsComboKey( Keys keyData )
		{
			Keys key = keyData & Keys.KeyCode;
			return key == Keys.F4 || ( ( keyData & Keys.Alt ) != 0 && ( key == Keys.Up || key == Keys.Down ) );
		}

		internal bool IsKeyMappedInternal( Keys keyData )
		{
			return this.IsComboKey( keyData );
		}

		/// <summary>The form the control is on.</summary>
		public static Form GetParentForm( Control control )
		{
			return control == null ? null : control.FindForm();
		}

		/// <summary>The top-level form the control is on.</summary>
		public static Form ComputeParentForm( Control control )
		{
			Form form = GetParentForm( control );
			while ( form != null && form.ParentForm != null )
				form = form.ParentForm;
			return form;
		}

		#endregion Layout and focus

		#region Dispose

		protected override void Dispose( bool disposing )
		{
			if ( disposing )
			{
				if ( this.controlEditor != null )
					this.controlEditor.Dispose();
				if ( this.providedEditor != null )
					this.providedEditor.Dispose();
				if ( this.mainElement != null )
					this.mainElement.Dispose();
			}
			base.Dispose( disposing );
		}

		#endregion Dispose
	}
}
