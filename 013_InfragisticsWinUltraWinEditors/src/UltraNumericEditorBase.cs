using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinEditors
{
	/// <summary>
	/// Base class of the numeric editor controls, which show their value through an embedded
	/// <see cref="EditorWithMask"/> answered by a <see cref="NumericEditorOwnerBase"/>.
	/// </summary>
	public abstract class UltraNumericEditorBase : UltraWinEditorMaskedControlBase
	{
		#region Member Vars

		/// <summary>The value while the control is not editing.</summary>
		protected object editorValue = null;

		/// <summary>The owner that answers the editor for this control.</summary>
		protected NumericEditorOwnerBase embeddableOwner = null;

		/// <summary>The control's main element.</summary>
		protected UltraNumericEditorUIElement mainElement = null;

		private EditorWithMask editor = null;
		private AppearanceHolder appearanceHolder = null;
		private AppearanceHolder buttonAppearanceHolder = null;

		#endregion Member Vars

		protected UltraNumericEditorBase()
		{
			this.mainElement = new UltraNumericEditorUIElement( this );
		}

		/// <summary>Raised when the value of the control changes.</summary>
		public event EventHandler ValueChanged;

		#region Abstract members

		/// <summary>The owner of the control's editor.</summary>
		protected internal abstract NumericEditorOwnerBase Owner { get; }

		/// <summary>The value, as the owner hands it to the editor.</summary>
		protected internal abstract object InternalValue { get; set; }

		protected internal abstract object InternalMinValue { get; }

		protected internal abstract object InternalMaxValue { get; }

		/// <summary>Creates the owner of the control's editor.</summary>
		protected internal abstract void CreateEmbeddableEditorOwner();

		#endregion Abstract members

		#region Properties

		/// <summary>The editor of the control.</summary>
		[Browsable(false)]
		public EditorWithMask Editor
		{
			get
			{
				if ( this.editor == null )
				{
					this.editor = new EditorWithMask();
					this.editor.ValueChanged += new EventHandler( this.OnEditorValueChanged );
				}
				return this.editor;
			}
		}

		/// <summary>The main element of the control.</summary>
		[Browsable(false)]
		public new UltraNumericEditorUIElement UIElement
		{
			get { return this.mainElement; }
		}

		protected override ControlUIElementBase ControlUIElement
		{
			get { return this.mainElement; }
		}

		[DefaultValue(false)]
		public bool AlwaysInEditMode { get; set; }

		[DefaultValue(EmbeddableElementDisplayStyle.Default)]
		public EmbeddableElementDisplayStyle DisplayStyle { get; set; }

		[DefaultValue(UIElementBorderStyle.Default)]
		public UIElementBorderStyle BorderStyle { get; set; }

		internal UIElementBorderStyle BorderStyleResolved
		{
			get { return this.BorderStyle == UIElementBorderStyle.Default ? UIElementBorderStyle.Solid : this.BorderStyle; }
		}

		[DefaultValue(UIElementButtonStyle.Default)]
		public UIElementButtonStyle ButtonStyle { get; set; }

		internal UIElementButtonStyle ButtonStyleResolved
		{
			get { return this.ButtonStyle == UIElementButtonStyle.Default ? UIElementButtonStyle.Button3D : this.ButtonStyle; }
		}

		[DefaultValue(null)]
		public ImageList ImageList { get; set; }

		public Color ImageTransparentColor { get; set; }

		/// <summary>The format the value is shown in, and the culture it is read and shown with.</summary>
		[DefaultValue(null)]
		public string FormatString { get; set; }

		[Browsable(false)]
		public IFormatProvider FormatProvider { get; set; }

		/// <summary>The input mask, and how its literals and prompts are kept, shown and copied.</summary>
		[DefaultValue(null)]
		public string MaskInput { get; set; }

		[DefaultValue(MaskMode.Raw)]
		public MaskMode MaskDataMode { get; set; }

		[DefaultValue(MaskMode.Raw)]
		public MaskMode MaskDisplayMode { get; set; }

		[DefaultValue(MaskMode.Raw)]
		public MaskMode MaskClipMode { get; set; }

		public char PromptChar { get; set; } = '_';

		/// <summary>The appearance of the control and of its buttons.</summary>
		public AppearanceBase Appearance
		{
			get { return Holder( ref this.appearanceHolder ).Appearance; }
			set { Holder( ref this.appearanceHolder ).Appearance = value; }
		}

		public AppearanceBase ButtonAppearance
		{
			get { return Holder( ref this.buttonAppearanceHolder ).Appearance; }
			set { Holder( ref this.buttonAppearanceHolder ).Appearance = value; }
		}

		internal bool IsDesignMode
		{
			get { return this.DesignMode; }
		}

		#endregion Properties

		#region Methods

		private static AppearanceHolder Holder( ref AppearanceHolder holder )
		{
			if ( holder == null )
				holder = new AppearanceHolder();
			return holder;
		}

		/// <summary>Whether the value lies between the minimum and maximum values.</summary>
		protected bool IsValueWithinMinMaxRange( object value )
		{
			IComparable comparable = value as IComparable;
			if ( comparable == null )
				return true;
			return ( this.InternalMinValue == null || comparable.CompareTo( this.InternalMinValue ) >= 0 )
				&& ( this.InternalMaxValue == null || comparable.CompareTo( this.InternalMaxValue ) <= 0 );
		}

		/// <summary>Raises <see cref="ValueChanged"/>.</summary>
		protected void FireValueChanged( EventArgs args )
		{
			if ( this.ValueChanged != null )
				this.ValueChanged( this, args );
		}

		private void OnEditorValueChanged( object sender, EventArgs e )
		{
			if ( this.Editor.IsInEditMode )
				this.InternalValue = this.Editor.Value;
		}

		/// <summary>Resolves the appearance of the control, then of its buttons.</summary>
		public void ResolveAppearance( ref AppearanceData appData, ref AppearancePropFlags requestedProps )
		{
			if ( this.appearanceHolder != null && this.appearanceHolder.HasAppearance )
				this.Appearance.MergeData( ref appData, ref requestedProps );
			if ( ( requestedProps & AppearancePropFlags.BackColor ) != 0 && !appData.HasPropertyBeenSet( AppearancePropFlags.BackColor ) )
				appData.BackColor = this.BackColor;
			if ( ( requestedProps & AppearancePropFlags.ForeColor ) != 0 && !appData.HasPropertyBeenSet( AppearancePropFlags.ForeColor ) )
				appData.ForeColor = this.ForeColor;
		}

		public void ResolveButtonAppearance( ref AppearanceData appData, ref AppearancePropFlags requestedProps )
		{
			if ( this.buttonAppearanceHolder != null && this.buttonAppearanceHolder.HasAppearance )
				this.ButtonAppearance.MergeData( ref appData, ref requestedProps );
			this.ResolveAppearance( ref appData, ref requestedProps );
		}

		#endregion Methods

		#region UltraWinEditorMaskedControlBase

		protected internal override EditorWithMask GetEditor() { return this.Editor; }

		protected internal override MaskMode GetMaskDisplayMode() { return this.MaskDisplayMode; }

		protected internal override bool GetNullable() { return this.Owner.IsNullable( null ); }

		protected internal override string GetNullText() { return string.Empty; }

		protected internal override object GetValue() { return this.InternalValue; }

		protected internal override void SetValue( object newVal ) { this.InternalValue = newVal; }

		protected internal override UIElement GetUIElement() { return this.mainElement; }

		#endregion UltraWinEditorMaskedControlBase
	}

	/// <summary>
	/// The main element of a numeric editor control: the editor's element inside the borders.
	/// </summary>
	public class UltraNumericEditorUIElement : ControlUIElementBase
	{
		private bool isMouseOver = false;

		public UltraNumericEditorUIElement( UltraNumericEditorBase control ) : base( control, control )
		{
		}

		internal bool IsMouseOverElement
		{
			get { return this.isMouseOver; }
		}

		protected override void PositionChildElements()
		{
			UltraNumericEditorBase control = (UltraNumericEditorBase)this.Control;
			UIElementsCollection oldChildren = this.childElementsCollection;
			this.childElementsCollection = null;
			EmbeddableUIElementBase previous = UIElement.ExtractExistingElement( oldChildren, typeof( EditorWithMaskEmbeddableUIElement ), true ) as EmbeddableUIElementBase;
			EmbeddableUIElementBase element = previous ?? new EditorWithMaskEmbeddableUIElement( this, control.Editor, control.Owner, null );
			element.Rect = this.RectInsideBorders;
			this.ChildElements.Add( element );
		}

		protected override void InitAppearance( ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
		{
			( (UltraNumericEditorBase)this.Control ).ResolveAppearance( ref appearance, ref requestedProps );
		}

		protected override void OnMouseEnter()
		{
			this.isMouseOver = true;
			base.OnMouseEnter();
		}

		protected override void OnMouseLeave()
		{
			this.isMouseOver = false;
			base.OnMouseLeave();
		}
	}

	/// <summary>
	/// Designer of the numeric editor controls.
	/// </summary>
	public class UltraNumericEditorDesigner : UltraControlDesigner
	{
	}
}
