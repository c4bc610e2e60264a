namespace Infragistics.Win.UltraWinStatusBar
{
	using System;
	using System.Windows.Forms;
	using Infragistics.Shared;
	using System.ComponentModel;
    using Infragistics.Shared.Serialization;

	/// <summary>
	/// Holds key state information corresponding to a panel.
	/// </summary>
	[ TypeConverter( typeof( ExpandableObjectConverter ) ) ]
	public class KeyStateInfo : Infragistics.Shared.SubObjectBase
	{
		#region Constants

		/// <summary>
		/// Fallback panel texts used when OnText or OffText is empty.
		/// </summary>
		internal const string ScrollLockText = "SCRL";
		internal const string CapsLockText   = "CAPS";
		internal const string InsertText = "INS";
		internal const string NumLockText    = "NUM";
		internal const string OverwriteText = "OVR";
		internal const string KanaText    = "KANA";

		#endregion // Constants

		#region Defaults

		/// <summary>
		/// These defaults are repeated in the DefaultValue attributes, ShouldSerialize and Reset;
		/// all of them must change together.
		/// </summary>
		private const KeyStateDisplayStyle	COMP_DEFAULT_STYLE = KeyStateDisplayStyle.ChangeText;
		private const KeyState				COMP_DEFAULT_KEY = KeyState.NumLock;

		#endregion // Defaults

		#region Private Vars

		private KeyStateDisplayStyle	style	 = COMP_DEFAULT_STYLE;
		/// <summary>
		/// Never null: the setters turn null into an empty string, so the Length and Equals calls
		/// need no check.
		/// </summary>
		private string					onText	 = string.Empty;
		private string					offText	 = string.Empty; 
		private KeyState				key		 = COMP_DEFAULT_KEY;
		/// <summary>
		/// Runtime key state; it is neither shown in the designer nor serialized.
		/// </summary>
		private bool					toggled = false;

		#endregion // Private Vars

		#region Constructor

		/// <summary>
		/// Constructor.
		/// </summary>
		public KeyStateInfo( )
		{
		}

		#endregion // Constructor
				
		#region Display Style

		/// <summary>
		/// Specifies how the key state is to be displayed in the 
		/// panel. <seealso cref="KeyStateDisplayStyle"/>
		/// </summary>
		[ Infragistics.Shared.LocalizedCategory( "LC_Appearance" ) ]
		[ Infragistics.Shared.LocalizedDescription( "LD_KeyStateInfo_P_DisplayStyle" ) ]
		[ DefaultValue( COMP_DEFAULT_STYLE ) ]
		public KeyStateDisplayStyle DisplayStyle
		{
			get 
			{
				return this.style;
			}
			
			set
			{
				// An unchanged value returns early. An undefined value throws only when it differs
				// from the current one.
				if ( this.style != value )
				{
					if ( ! Enum.IsDefined( typeof( KeyStateDisplayStyle ), value ) )
						throw new InvalidEnumArgumentException( 
							"value", 
							(int)value, 
							typeof( KeyStateDisplayStyle ) );

					this.style = value;

					// Notifies after assigning, so listeners read the new value.
					this.NotifyPropChange( StatusBarPropertyIds.DisplayStyle );
				}
			}
		}

		#endregion  // Display Style
	
		#region Toggled

		/// <summary>
		/// Indicates the state of the key.
		/// </summary>
		[ Browsable( false ) ]
		[ DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden ) ]
		public bool Toggled
		{
			get
			{
				return this.toggled;
			}

			set
			{
				if ( this.toggled != value )
				{
					this.toggled = value;
					this.NotifyPropChange( StatusBarPropertyIds.KeyStateToggled );
				}
			}
		}

		#endregion  // Toggled

		#region Key

		/// <summary>
		/// Indentifies the key to monitor.
		/// </summary>
		/// <returns>Returns the key to monitor.</returns>
		[ Infragistics.Shared.LocalizedCategory( "LC_Behavior" ) ]
		[ DefaultValue( COMP_DEFAULT_KEY ) ]
		[ Infragistics.Shared.LocalizedDescription( "LD_KeyStateInfo_P_Key" ) ]
		public KeyState Key
		{
			get 
			{
				return this.key;
			}
			
			set
			{
				if ( key != value )
				{
					if ( ! Enum.IsDefined( typeof( KeyState ), value ) )
						throw new InvalidEnumArgumentException( 
							"value", 
							(int)value, 
							typeof( KeyState ) );

					this.key = value;
					this.NotifyPropChange( 
						StatusBarPropertyIds.Key );
				}
			}
		}

		#endregion //Key

		#region OnTextResolved

		/// <summary>
		/// Returns the string used as the text when the key is on.
		/// </summary>
		/// <returns>Returns the text to display when the key is on.</returns>
		[ Browsable( false ) ]
		[ DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden ) ]
		public string OnTextResolved
		{
			get 
			{
				// Custom text wins. With Key = CapsLock and an empty OnText, the result is "CAPS".
				if ( this.onText.Length > 0 )
					return this.onText;

				switch (this.key)
				{
					case KeyState.InsertMode:
						return InsertText;

					case KeyState.ScrollLock:
						return ScrollLockText;

					case KeyState.CapsLock:
						return CapsLockText;

					case KeyState.Kana:
						return KanaText;

					// NumLock and any other key show "NUM".
					default:
						return NumLockText;
				}
			}
		}

		#endregion // OnTextResolved

		#region OnText

		/// <summary>
		/// Gets or sets the text to be used as the panel text when the 
		/// key state reprsented by this KeyStateInfo object is on.
		/// </summary>
		[ Infragistics.Shared.LocalizedCategory( "LC_Appearance" ) ]
		[ Infragistics.Shared.LocalizedDescription( "LD_KeyStateInfo_P_OnText" ) ]
		[ DefaultValue( "" ) ]
		[ Localizable( true ) ]
		public string OnText
		{
			get 
			{
				return this.onText;
			}
			
			set
			{
				// Null counts as empty, so setting null on an empty text raises no notification.
				value = null == value ? string.Empty : value;

				if ( ! this.onText.Equals( value ) )
				{
					this.onText = value;
					this.NotifyPropChange( 
						StatusBarPropertyIds.OnText );
				}
			}
		}

		#endregion // OnText
		
		#region OffTextResolved

		/// <summary>
		/// Returns the string used as the text when the key is off.
		/// </summary>
		/// <returns>Returns the text to display when the key is off.</returns>
		[ Browsable( false ) ]
		[ DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden ) ]
		public string OffTextResolved
		{
			get 
			{
				if ( this.offText.Length > 0 )
					return this.offText;

				// Only insert mode has an off default; other keys show nothing when off.
				switch( this.key )
				{
					case KeyState.InsertMode:
						return "OVR";

					default:
						return string.Empty;
				}
			}
		}

		#endregion // OffTextResolved

		#region OffText

		/// <summary>
		/// Gets or sets the text to be used as the panel text when the 
		/// key state reprsented by this KeyStateInfo object is off.
		/// </summary>
		[ Infragistics.Shared.LocalizedCategory( "LC_Appearance" ) ]
		[ Infragistics.Shared.LocalizedDescription( "LD_KeyStateInfo_P_OffText" ) ]
		[ DefaultValue( "" ) ]
		[ Localizable( true ) ]
		public string OffText
		{
			get 
			{
				return this.offText;
			}
			
			set
			{
				value = null == value ? string.Empty : value;

				if ( ! this.offText.Equals( value ) )
				{
					this.offText = value;
					this.NotifyPropChange( 
						StatusBarPropertyIds.OffText );
				}
			}
		}

		#endregion // OffText

		#region ShouldSerialize
	
		/// <summary>
		/// Returns a boolean indicating whether any of the properties have been
		/// set.
		/// </summary>
		public bool ShouldSerialize( )
		{
			// True when any persisted property differs from its default. Toggled is never
			// considered.
			return KeyStateDisplayStyle.ChangeText != this.DisplayStyle
				|| KeyState.NumLock != this.Key
				|| ! "".Equals( this.OnText )
				|| ! "".Equals( this.OffText );
		}

		#endregion // ShouldSerialize

		#region Reset

		/// <summary>
		/// Resets the properties to their default value.
		/// </summary>
		[ EditorBrowsable( EditorBrowsableState.Advanced ) ]
		public void Reset( )
		{
			// Each setter notifies only on change, so resetting an object that already holds the
			// defaults raises nothing.
			this.DisplayStyle = KeyStateDisplayStyle.ChangeText;
			this.Key = KeyState.NumLock;
			this.OnText = string.Empty;
			this.OffText = string.Empty;
		}

		#endregion // Reset

		#region ToString

		/// <summary>
		/// String represenation of this object.
		/// </summary>
		public override string ToString( )
		{
			// For example "KeyStateInfo [CapsLock], Display Style = ChangeText".
			return string.Format( "KeyStateInfo [{0}], Display Style = {1}", this.Key, this.DisplayStyle );
		}

		#endregion // ToString
	}
}
