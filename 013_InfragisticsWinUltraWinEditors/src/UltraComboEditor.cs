using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinEditors
{
	/// <summary>
	/// An editor control that shows a text and a drop-down list of values to pick from, through
	/// an embedded <see cref="Infragistics.Win.EditorWithCombo"/> answered by an
	/// <see cref="EditorWithComboOwner"/>.
	/// </summary>
	public class UltraComboEditor : TextEditorControlBase
	{
		#region Member Vars

		private EditorWithComboUIElement comboElement = null;
		private AppearanceHolder buttonAppearanceHolder = null;
		private AppearanceHolder itemAppearanceHolder = null;

		#endregion Member Vars

		public UltraComboEditor()
		{
			this.mainElement = new UltraComboEditorUIElement( this );
		}

		#region Base class overrides

		protected override ControlUIElementBase ControlUIElement
		{
			get { return this.mainElement; }
		}

		protected override EditorWithText CreateEditorWithText()
		{
			return new EditorWithCombo();
		}

		protected override EditorWithText CreateEditorWithText( EmbeddableEditorOwnerBase owner )
		{
			return new EditorWithCombo( owner );
		}

		protected override EmbeddableEditorOwnerBase CreateOwner()
		{
			return new EditorWithComboOwner( this );
		}

		#endregion Base class overrides

		#region Properties

		/// <summary>The control's editor.</summary>
		[Browsable(false)]
		public EditorWithCombo EditorWithCombo
		{
			get { return (EditorWithCombo)this.ControlEditor; }
		}

		/// <summary>The main element of the control.</summary>
		[Browsable(false)]
		public new UltraComboEditorUIElement UIElement
		{
			get { return (UltraComboEditorUIElement)this.mainElement; }
		}

		/// <summary>The list of values to pick from.</summary>
		[DefaultValue(null)]
		public IValueList ValueList { get; set; }

		[DefaultValue(DropDownStyle.Default)]
		public DropDownStyle DropDownStyle { get; set; }

		[DefaultValue(ButtonDisplayStyle.Always)]
		public ButtonDisplayStyle DropDownButtonDisplayStyle { get; set; }

		[DefaultValue(false)]
		public bool AutoComplete { get; set; }

		[DefaultValue(UIElementButtonStyle.Default)]
		public UIElementButtonStyle ButtonStyle { get; set; }

		internal UIElementButtonStyle ButtonStyleResolved
		{
			get { return this.ButtonStyle == UIElementButtonStyle.Default ? UIElementButtonStyle.Button3D : this.ButtonStyle; }
		}

		public AppearanceBase ButtonAppearance
		{
			get { return Holder( ref this.buttonAppearanceHolder ).Appearance; }
			set { Holder( ref this.buttonAppearanceHolder ).Appearance = value; }
		}

		public AppearanceBase ItemAppearance
		{
			get { return Holder( ref this.itemAppearanceHolder ).Appearance; }
			set { Holder( ref this.itemAppearanceHolder ).Appearance = value; }
		}

		#endregion Properties

		#region Methods

		private static AppearanceHolder Holder( ref AppearanceHolder holder )
		{
			if ( holder == null )
				holder = new AppearanceHolder();
			return holder;
		}

		internal void InternalSetComboEmbeddableElement( EditorWithComboUIElement element )
		{
			this.comboElement = element;
		}

		internal bool IsKeyMapped( Keys keyData )
		{
			return this.IsComboKey( keyData );
		}

		public void ResolveButtonAppearance( ref AppearanceData appData, ref AppearancePropFlags requestedProps )
		{
			if ( this.buttonAppearanceHolder != null && this.buttonAppearanceHolder.HasAppearance )
				this.ButtonAppearance.MergeData( ref appData, ref requestedProps );
		}

		public void ResolveItemAppearance( ref AppearanceData appData, ref AppearancePropFlags requestedProps )
		{
			if ( this.itemAppearanceHolder != null && this.itemAppearanceHolder.HasAppearance )
				this.ItemAppearance.MergeData( ref appData, ref requestedProps );
			this.ResolveAppearance( ref appData, ref requestedProps );
		}

		/// <summary>The selected item's appearance; false, the list sets none here.</summary>
		public bool ResolveSelectedItemAppearance( ref AppearanceData appData, ref AppearancePropFlags requestedProps )
		{
			return false;
		}

		#endregion Methods
	}
}
