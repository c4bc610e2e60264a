/*
 * Turns axis values into text and parses text back into values. The text follows Format and
 * Decimals, or a user format string that overrides them. UpdateFormatString derives a .NET format
 * string into customFormatString whenever Format or Decimals change, unless the custom bit is set,
 * and then asks the owning axis to redraw. FormatNumber and ParseValue apply that string with
 * Culture. Values in date formats are OLE Automation dates, and Percent values are fractions shown
 * times 100.
 */
namespace SysaVo.ChartFX
{
	using System;
	using System.Globalization;
	using System.ComponentModel;

	using SysaVo.ChartFX.Base;
	using SysaVo.ChartFX.Design;

	[TypeConverter( typeof(ExpandableObjectConverter) )]
	public sealed class ValueFormat : IValueFormat, IPersistable
	{
		/// <summary>
		/// The isCustom bit marks customFormatString as user-supplied. When it is clear, the field
		/// holds a string derived from format and decimals.
		/// </summary>
		internal ChangeFlags flags;
		internal AxisFormat format;
		internal string customFormatString;
		internal int decimals;
		internal AxisBase owner;
		private CultureInfo ci;

		internal ValueFormat()
		{
			decimals = 2;
			UpdateFormatString( false );
		}

		internal ValueFormat( AxisBase axis ) : this()
		{
			owner = axis;
		}

		void IPersistable.Serialize( bool isStoring, IPersistBase ps )
		{
			format = (AxisFormat)ps.Serialize( "Format", format, AxisFormat.General );
			// The default is 0 decimals when the owner axis uses X data labels and 2 otherwise,
			// the same rule ShouldSerializeDecimals uses.
			int nDef = owner != null ? ( owner.UsesXDataLabels() ? 0 : 2 ) : 2;
			ps.Serialize( "Decimals", ref decimals, nDef );
			if ( !isStoring || ( flags & ChangeFlags.isCustom ) != 0 )
			{
				// Reset before reading, so a file without CustomFormat leaves it null and this
				// step does not set the custom bit.
				if ( !isStoring )
					customFormatString = null;
				ps.Serialize( "CustomFormat", ref customFormatString, null );
				if ( !isStoring && customFormatString != null && customFormatString.Length != 0 )
					flags |= ChangeFlags.isCustom;
			}
			else
			{
				// When not custom, null is passed in place of the derived string, so that string
				// is not stored.
				String str = null;
				ps.Serialize( "CustomFormat", ref str, null );
			}
			// Culture is persisted only from file version 10 onward.
			if ( ps.FileVersion >= 10 )
				DrawHelpers.SerializeCulture( ps, isStoring, ref ci );
			// After loading, the derived string is rebuilt from Format and Decimals unless the
			// custom bit is set.
			if ( !isStoring )
				UpdateFormatString( false );
		}

		[DefaultValue( "" )]
		[NotifyParentProperty( true )]
		[EldevexDescription( "ValueFormat.CustomFormat" )]
		public String CustomFormat
		{
			get
			{
				// Returns an empty string when not custom, hiding the derived string and matching
				// DefaultValue("").
				if ( ( flags & ChangeFlags.isCustom ) != 0 )
					return customFormatString;
				else
					return "";
			}

			set
			{
				customFormatString = value;
				// Null or empty turns custom off, so UpdateFormatString then regenerates the
				// derived string.
				if ( customFormatString != null && customFormatString.Length != 0 )
					flags |= ChangeFlags.isCustom;
				else
					flags &= ~ChangeFlags.isCustom;
				UpdateFormatString( true );
			}
		}

		[NotifyParentProperty( true )]
		[EldevexDescription( "ValueFormat.Format" )]
		[DefaultValue( AxisFormat.General )]
		public AxisFormat Format
		{
			get { return format; }
			set { format = value; UpdateFormatString( true ); }
		}

		[NotifyParentProperty( true )]
		[EldevexDescription( "ValueFormat.Decimals" )]
		public int Decimals
		{
			get { return decimals; }
			set { decimals = value; UpdateFormatString( true ); }
		}

		[Browsable( false )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		public CultureInfo Culture
		{
			get
			{
				if ( ci == null )
					return owner.Chart.OwnerChart.Culture;
				else
					return ci;
			}

			set { ci = value; }
		}

		public String FormatNumber( double v )
		{
			switch ( format )
			{
				case AxisFormat.Percent:
					// For example, 0.1234 with decimals 1 uses "f1" on 12.34, giving "12.3%" with
					// Culture's decimal separator.
					v *= 100.0;
					return v.ToString( customFormatString, Culture ) + "%";
				case AxisFormat.Date:
				case AxisFormat.DateTime:
				case AxisFormat.Long_Date:
				case AxisFormat.Time:
					// v is an OLE Automation date: 0 is midnight on 30 December 1899, and 1.5 is
					// noon on 31 December 1899.
					DateTime val = DateTime.FromOADate( v );
					return val.ToString( customFormatString, Culture );
				case AxisFormat.General:
				default:
					return v.ToString( customFormatString, Culture );
			}
		}

		public String FormatDateTime( DateTime dt )
		{
			return dt.ToString( customFormatString, Culture );
		}

		internal bool IsNumericFormat
		{
			// Formats ordered before Date in the AxisFormat enum count as numeric.
			get { return format < AxisFormat.Date; }
		}

		internal String FormatValue( double v )
		{
			// FormatNumber reads the field, so a fixed pattern is swapped in and the previous
			// string restored afterwards. Null gives double's default numeric formatting.
			String s = customFormatString;
			CultureInfo ci = Culture == null ? CultureInfo.CurrentCulture : Culture;
			if ( IsNumericFormat )
				customFormatString = null;
			else if ( AxisFormat.Time == format )
				customFormatString = ci.DateTimeFormat.ShortTimePattern;
			else if ( AxisFormat.DateTime == format )
				customFormatString = ci.DateTimeFormat.ShortDatePattern + " " + ci.DateTimeFormat.ShortTimePattern;
			else
				customFormatString = ci.DateTimeFormat.ShortDatePattern;
			String ret = FormatNumber( v );
			customFormatString = s;
			return ret;
		}

		internal double ParseValue( String str )
		{
			switch ( format )
			{
				case AxisFormat.Percent:
					// Inverse of FormatNumber: "12.5%" becomes 12.5, then 0.125. Unparsable text
					// makes Double.Parse or DateTime.Parse throw FormatException.
					return Double.Parse( str.Trim().TrimEnd( '%' ), Culture ) / 100.0;
				case AxisFormat.Date:
				case AxisFormat.DateTime:
				case AxisFormat.Long_Date:
				case AxisFormat.Time:
					DateTime val = DateTime.Parse( str, Culture );
					return val.ToOADate();
				case AxisFormat.General:
				default:
					return Double.Parse( str, Culture );
			}
		}

		internal void UpdateFormatString( bool notifyAxis )
		{
			// A custom string is kept as is, so a Format or Decimals change then only requests a
			// redraw.
			if ( ( this.flags & ChangeFlags.isCustom ) == 0 )
				switch ( format )
				{
					case AxisFormat.Number:
						// For example, decimals 3 gives "N3". General and Percent both use
						// fixed-point "f".
						customFormatString = "N" + decimals;
						break;
					case AxisFormat.Currency:
						customFormatString = "C" + decimals;
						break;
					case AxisFormat.Scientific:
						customFormatString = "E" + decimals;
						break;
					case AxisFormat.Percent:
						customFormatString = "f" + decimals;
						break;
					case AxisFormat.Date:
						customFormatString = "d";
						break;
					case AxisFormat.Long_Date:
						customFormatString = "D";
						break;
					case AxisFormat.Time:
						customFormatString = "T";
						break;
					case AxisFormat.DateTime:
						customFormatString = "G";
						break;
					case AxisFormat.General:
					default:
						customFormatString = "f" + decimals;
						break;
				}
			if ( owner != null )
				owner.RequestRedraw( notifyAxis );
		}

		[EditorBrowsable( EditorBrowsableState.Never )]
		public bool ShouldSerializeDecimals()
		{
			// The designer writes Decimals only when it differs from 0 (X data labels) or 2
			// (otherwise).
			int nDef = owner.UsesXDataLabels() ? 0 : 2;
			return !( decimals == nDef );
		}
	}
}
