/*
 * Holds per-series or per-point chart attribute overrides in a sparse Hashtable keyed by
 * AttributeCode, and falls back to the chart-wide values in Globals when an attribute has no
 * override. Each property setter goes through SetAttribute, which records the change as dirty
 * flags, either in Globals or, while Globals is unset, inside the table itself until
 * ApplyDisplayInfo moves them over. CopyTo pushes every stored override into an AttributesBase for
 * drawing. SerializeAttributes reads and writes the table in two formats (a counted list of
 * code/value pairs, or one named entry per known code), using s_xAttributeTypes to choose how each
 * value is stored.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Collections;
using System.Globalization;
using System.ComponentModel;

using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX
{
	/// <summary>
	/// Starts with no overrides (Attributes is null) and creates the table on the first value that
	/// is set.
	/// </summary>
	public class PointAttributes : MarshalByRefObject, IPersistable, IRequiresDisplayInfo, IDisposable
	{
		//
		//{{ CLASS Definition
		//
		private static Type[] s_xAttributeTypes = {
													  typeof(ChartType),		// TypeMask
													  typeof(short),			// CylSides
													  typeof(MarkerShape),		// MarkerShape
													  typeof(short),			// MarkerSize
													  typeof(Image),			// Picture
													  typeof(short),			// Volume
													  typeof(short),			// LineWidth
													  typeof(DashStyle),		// LineStyle
													  typeof(Color),			// BorderColor
													  typeof(LabelAlign),		// LabelAlign
													  typeof(short),			// LabelAngle
													  typeof(Scheme),			// Scheme
													  typeof(BorderEffect),		// Effect
													  typeof(Color),			// Color
													  typeof(Color),			// AltColor
													  typeof(string),			// URL
													  typeof(SmoothFlags),		// SmoothFlags
													  typeof(short),			// MarkerStep
													  typeof(bool),				// Stacked
													  typeof(short),			// Axis
													  typeof(Gallery),			// Gallery
													  typeof(short),			// Pattern
													  typeof(bool),				// Visible
													  typeof(bool),				// SerSmoothed
													  typeof(bool),				// LabelData
													  typeof(short),			// SeparateSlice
													  typeof(Color),			// LabelColor
													  typeof(Font),				// LabelFont
													  typeof(object),			// Tag - reserved
													  typeof(bool),				// PostBack
													  typeof(LineCap),			// Startcap
													  typeof(LineCap)			// Endcap
												  };
		//
		//	Customized enumeration for providing 
		//  serialization defaults
		//
		private enum Sentinels
		{
			/// <summary>
			/// Passed as the default for enum values in SerializeAttribute; at -1 it sits outside
			/// the usual zero-based enumeration values.
			/// </summary>
			Unset = -1,
		}
		//
		//}} CLASS Definition
		//
		//{{ CLASS Member Fields
		//
		// Attribute members
		internal Hashtable Attributes;		//attribute store

		// Owners
		internal ChartSeriesSet Globals; //global attribute store
		/// <summary>
		/// Together with PointIndex, selects the default colour from Globals.ForeColor; SeriesIndex
		/// also gives the default Pattern.
		/// </summary>
		internal int SeriesIndex;			// owner series
		/// <summary>
		/// Used only with SeriesIndex to look up the default Color and AlternateColor.
		/// </summary>
		internal int PointIndex;			// owner data point col
		//
		//}} CLASS Member Fields
		//
		//{{ CLASS Member Fucntions
		//
		//
		///////////////////////////////////////////////////////////////////
		//
		// Constructs a new PointAttributes object
		//
		public PointAttributes()
		{
			// Empty constructor!
		}

		///////////////////////////////////////////////////////////////////
		//
		// Constructs a new PointAttributes object
		//
		public PointAttributes(Chart chart) : this(chart.globalAttributes)
		{
			// Empty constructor!
		}

		///////////////////////////////////////////////////////////////////
		//
		// Constructs a new PointAttributes object
		//
		internal PointAttributes(ChartSeriesSet globalAttributes)
		{
			// While Globals is null, SetAttribute keeps dirty flags inside Attributes instead, and
			// NotifyPropertySet does nothing.
			Globals = globalAttributes;
		}	
		//
		///////////////////////////////////////////////////////////////////
		//
		// Deconstruct
		//
		void IDisposable.Dispose()
		{
			// When no override was ever set, or the last one was removed, the table is null and
			// there is nothing to release.
			if (Attributes != null)
			{
				foreach (DictionaryEntry de in Attributes)
				{
					// Every stored value goes through DrawHelpers.Discard, including non-drawing
					// values such as shorts and flags.
					DrawHelpers.Discard(de.Value);
				}
			}
		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Prepare serialized instance for display usage
		//
		void IRequiresDisplayInfo.SetDisplayInfo(IDisplayInfo di)
		{	
			// Called on an instance that was loaded without an owner, so that it can be attached
			// to a chart.
			this.ApplyDisplayInfo(di);
		}

		///////////////////////////////////////////////////////////////////
		//
		// Prepare serialized instance for display usage
		//
		internal void ApplyDisplayInfo(IDisplayInfo di)
		{	
			// The cast means any other IDisplayInfo implementation throws InvalidCastException
			// here.
			ChartDisplayInfo pSource = (ChartDisplayInfo) di;

			// Globals has to be set before the URL step below, because the URL setter marks the
			// owning chart through Globals.
			Globals = pSource.OwnerChart.globalAttributes;
			if (Attributes != null)
			{
				// Assign default Dirty types
				object o = Attributes[AttributeCode.DirtyTypes];
				// DirtyTypes exists only when values were set while Globals was null; merging it
				// here hands those pending flags to the chart.
				if (o != null)
				{
					Globals.m_nDirtyTypes |= (MultiFlag)o;
					// The key is removed so it does not later reach CopyTo or serialization as if
					// it were an ordinary attribute.
					Attributes.Remove(AttributeCode.DirtyTypes);
				}
				// Set custom Url
				o = Attributes[AttributeCode.URL];
				// Setting URL again through the property marks the chart's HTML for clearing,
				// which a direct table write would not do.
				if (o != null)
					this.URL = (string)o;
			}
		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Sets or removes an attribute from this instance
		//
		protected internal virtual bool SetAttribute(AttributeCode attributeCode, object attributeValue)
		{
			// A null value means remove the override. The return is true only when the table ends
			// up empty or was already null, and false in every other case, including after storing
			// a value.
			if (attributeValue == null)
			{					// remove ?
				if (Attributes == null)
				{
					// empty !
					return true;
				}

				// remove value
				Attributes.Remove(attributeCode);
				// The table goes back to null once it empties, so "no overrides" always looks the
				// same: HasAttributes and the getters only ever see null or a non-empty table.
				if (Attributes.Count == 0)
				{
					// no values left --> null collection
					Attributes = null;
					return true;
				}
				
				// Other overrides remain, so the caller learns the instance is not empty.
				return false;
			}
			
			// Created lazily, so points that carry no overrides cost no table.
			if (Attributes == null)
			{
				// create hashtable on demand
				Attributes = new Hashtable();
			}
			
			// assign new value
			Attributes[attributeCode] = attributeValue;
			// Each attribute code maps to the kind of dirtiness it causes; removing an override
			// does not set any flag.
			MultiFlag flag = ChartSeriesSet.GetDirtyFlag(attributeCode);
			if (Globals != null)
			{
				// Once owned, flags go straight into the chart-wide set.
				Globals.m_nDirtyTypes |= flag;
			}
			else
			{
				// add it to the dirty types here
				object old = Attributes[AttributeCode.DirtyTypes];
				// Flags build up across several unowned sets; for example, setting Color and then
				// LineWidth leaves the OR of both codes' flags under DirtyTypes.
				if (old != null)
					flag |= (MultiFlag)old;
				Attributes[AttributeCode.DirtyTypes] = flag;
			}

			// done
			return false;
		}

		///////////////////////////////////////////////////////////////////
		//
		// Retrieves an attribute from this instance
		//
		protected internal virtual object GetAttribute(AttributeCode attributeCode)
		{
			// A null result means "not overridden", and the properties then fall back to Globals;
			// a stored value can never be null, because SetAttribute treats null as a removal.
			if (Attributes != null)
			{
				object attributeValue = Attributes[attributeCode];
				return attributeValue;
			}

			return null;
		}

		/// <summary>
		/// Returns true when at least one override was copied, and false when the table is null.
		/// Every value is cast to the type that its case expects, so a value stored under the wrong
		/// type throws InvalidCastException.
		/// </summary>
		internal bool CopyTo(AttributesBase pDedicatedAttributes)
		{
			if (this.Attributes == null)
			{	// empty?
				return false;
			}
			bool dirty = false;

			AttributeCode sc;
			object value;
			DictionaryEntry de;
			IDictionaryEnumerator de_enum = this.Attributes.GetEnumerator();
			while (de_enum.MoveNext())
			{
				de = (DictionaryEntry) de_enum.Current;
				sc = (AttributeCode) de.Key;
				value = de.Value;
				switch (sc)
				{
					case AttributeCode.TypeMask:
						{
							// Bits inside the mask 0x705F5F00 are kept from the destination, and
							// all other bits come from the override, so an override can change
							// only the bits outside that mask.
							pDedicatedAttributes.m_dwTypeMask = (pDedicatedAttributes.m_dwTypeMask & (ChartType)0x705F5F00) | ((ChartType)value & ~(ChartType)0x705F5F00);
						} break;

					case AttributeCode.CylSides:
						{
							pDedicatedAttributes.m_nCylSides = (short) value;
						} break;

					case AttributeCode.MarkerShape:
						{
							pDedicatedAttributes.m_nMarkerShape = (MarkerShape) value;
						} break;

					case AttributeCode.MarkerSize:
						{
							pDedicatedAttributes.m_nMarkerSize = (short) value;
						} break;

					case AttributeCode.Picture:
						{
							pDedicatedAttributes.m_image = (Image) value;
						} break;

					case AttributeCode.Volume:
						{
							pDedicatedAttributes.m_nVolume = (short) value;
						} break;

					case AttributeCode.LineWidth:
						{
							pDedicatedAttributes.m_Border.Width = (short) value;
						} break;

					case AttributeCode.LineStyle:
						{
							pDedicatedAttributes.m_Border.DashStyle = (DashStyle) value;
						} break;

					case AttributeCode.BorderColor:
						{
							pDedicatedAttributes.m_Border.Color = (Color) value;
						} break;

					case AttributeCode.PointLabelAlign:
						{
							pDedicatedAttributes.m_wLabelAlign = (DT) value;
						} break;

					case AttributeCode.PointLabelAngle:
						{
							pDedicatedAttributes.m_nLabelAngle = (short) value;
						} break;

					case AttributeCode.Scheme:
						{
							pDedicatedAttributes.m_nScheme = (Scheme) value;
						} break;

					case AttributeCode.BorderEffect:
						{
							pDedicatedAttributes.m_nBorderEffect = (BorderEffect) value;
						} break;

					case AttributeCode.Color:
						{
							pDedicatedAttributes.m_clrFore = (Color) value;
						} break;

					case AttributeCode.AlternateColor:
						{
							pDedicatedAttributes.m_clrBack = (Color) value;
						} break;

					case AttributeCode.URL:
						{
							pDedicatedAttributes.m_sURL = (string) value;
						} break;

					case AttributeCode.SmoothFlags:
						{
							pDedicatedAttributes.m_nSmoothFlags = (SmoothFlags) value;
						} break;

					case AttributeCode.MarkerStep:
						{
							pDedicatedAttributes.m_nMarkerStep = (short) value;
						} break;

					case AttributeCode.Stacked:
						{
							// The stored bool turns into the numeric Stacked value: true gives 1,
							// false gives 0.
							pDedicatedAttributes.m_nStacked = (Stacked) (((bool) value) ? 1 : 0);

						} break;

					case AttributeCode.Axis:
						{
							// Axes are stored as an index and resolved to the axis object here,
							// which needs Globals and its chart to be set.
							pDedicatedAttributes.m_axis = Globals.m_pChart.m_pAxes.FromIndex((short) value);
						} break;

					case AttributeCode.Gallery:
						{
							pDedicatedAttributes.m_nGallery = (Gallery) value;
						} break;

					case AttributeCode.Pattern:
						{
							pDedicatedAttributes.m_nPattern = (short) value;
						} break;

					case AttributeCode.Visible:
						{
							// Visible is stored the positive way round but applied as the Hidden
							// type flag, so Visible=false sets Hidden.
							pDedicatedAttributes.SetTypeFlag(ChartType.Hidden, !((bool) value));
						} break;

					case AttributeCode.SerSmoothed:
						{
							// The stored SerSmoothed value (written by the Border property) clears
							// NoSmoothingCurve when true.
							pDedicatedAttributes.SetTypeFlag(ChartType.NoSmoothingCurve, !((bool) value));
						} break;

					case AttributeCode.PointLabels:
						{
							pDedicatedAttributes.SetTypeFlag(ChartType.PointLabels, ((bool) value));
						} break;

					case AttributeCode.SeparateSlice:
						{
							pDedicatedAttributes.m_nSeparateSlice = (short)value;
						} break;

					case AttributeCode.PointLabelColor:
						{
							pDedicatedAttributes.m_clrLabel = (Color) value;
						} break;

					case AttributeCode.PointLabelFont:
						{
							pDedicatedAttributes.m_fontLabel = (Font) value;
						} break;

					// Tag is kept for callers only and has no effect on drawing.
					case AttributeCode.Tag:
						{
						} break;

					case AttributeCode.PostBack:
						{
							pDedicatedAttributes.m_bPostback = (bool) value;
						} break;

					case AttributeCode.LineStartCap:
						{
							pDedicatedAttributes.m_Border.StartCap = (LineCap) value;
						} break;

					case AttributeCode.LineEndCap:
						{
							pDedicatedAttributes.m_Border.EndCap = (LineCap) value;
						} break;

					default:
                        // Any code not handled above ends the copy with an exception, including
                        // codes that have an entry in s_xAttributeTypes.
                        throw new Exception("Unknown Series/Point AttributeCode");
				}
				//
				// Mark as dirty
				//
				dirty = true;
			}
			// Dirty stays true after the first entry, so a single override is enough to make the
			// result true.
			return dirty;
		}

		/// <summary>
		/// Saves or loads one value whose storage is chosen by type t, and returns whether pers
		/// reported the value as present. objValue is changed only in that case, except in the Font
		/// and enum branches, which always assign the result.
		/// </summary>
		private bool SerializeAttribute(bool saving, IPersistBase pers, string strAttribute, ref object objValue, Type t)
		{
			bool dirty;

			// When loading, v starts at 0. When saving, the default passed is v+1, so it always
			// differs from the value itself; for example v=5 is passed with default 6, and 32767
			// wraps to -32768.
			if (t == typeof(short))
			{
				short v = (short) (saving ? objValue : (short) 0);
				dirty = pers.Serialize(strAttribute, ref v, (short) (v + 1));
				if (dirty)
					objValue = v;
			}
			else if (t == typeof(bool))
			{
				// The default passed is the opposite of v, so for a saved value the value and the
				// default can never be equal.
				bool v = (bool) (saving ? objValue : false);
				dirty = pers.Serialize(strAttribute, ref v, !v);
				if (dirty)
					objValue = v;
			}
			else if (t == typeof(Color))
			{
				Color v = (Color) (saving ? objValue : Color.Black);
				// The default is Empty, unless the saved colour is itself Empty, in which case it
				// is Black, so the two never match while saving.
				dirty = pers.Serialize(strAttribute, ref v, (saving && v == Color.Empty) ? Color.Black : Color.Empty);
				if (dirty)
					objValue = v;
			}
			else if (t == typeof(string))
			{
				string v = (string) (saving ? objValue : null);
				// The same pairing as for colours: string.Empty is saved against a null default,
				// and any other string against string.Empty.
				dirty = pers.Serialize(strAttribute, ref v, (saving && v == string.Empty) ? null : string.Empty);
				if (dirty)
					objValue = v;
			}
			else if (t == typeof(Image))
			{
				Image v = (Image) (saving ? objValue : null);
				// Images are handed to pers as objects with no flags, and no default comparison
				// takes place.
				dirty = pers.Serialize(strAttribute, ref v, ObjFlags.None);
				if (dirty) 
					objValue = v;
			}
			else if (t == typeof(Font))
			{
				Font v = (Font) (saving ? objValue : null);
				// Fonts are returned by pers rather than written through a ref argument.
				v = (Font) pers.SerializeAsFont(strAttribute, v, ObjFlags.None);
				// Dirty is true only when a non-null font comes back as a different object from
				// the one passed in, so saving an unchanged font reference reports false.
				dirty = (v != null && (object) v != objValue);
				objValue = v;
			}
			else if (t.IsEnum)
			{
				// While loading, the first named member of the enum serves as a placeholder of the
				// right type.
				Enum v;
				if (saving)
					v = (Enum) objValue;
				else
					v = (Enum) Enum.Parse(t, Enum.GetNames(t)[0]);
				// Returns the value that was read or written, with Sentinels.Unset as the default.
				objValue = pers.Serialize(strAttribute, v, (Enum) Sentinels.Unset);
				// Counts as dirty only when something came back and it is not the same boxed
				// object that was passed in.
				dirty = (objValue != null && (object) v != objValue);
			}
			else
			{
				// Other types, such as the object used for Tag, are written with ToString; after
				// loading, objValue is a string and not the original type.
				string v = saving ? objValue.ToString() : null;
				dirty = pers.Serialize(strAttribute, ref v, (saving && v == string.Empty) ? null : string.Empty);
				if (dirty)
					objValue = v;
			}
			return dirty;
		}
		///////////////////////////////////////////////////////////////////
		//
		// Serialize or deserialize an instance
		//
		protected internal void SerializeAttributes(bool saving, IPersistBase pers)
		{
			// Stays at the placeholder TypeMask until a code is read in the counted format.
			AttributeCode nCode;
			object objValue;
			int nCount = 0;
			string name = null;

			// Bit value 2 of pers.Flags selects the named format; otherwise the counted format is
			// used.
			bool fastMode = ((int) pers.Flags & 2) != 0;
			CultureInfo ci = pers.Culture;
			
			// Saving walks the table in Hashtable order, so entries are written in no fixed code
			// order.
			if (saving)
			{
				if (!fastMode)
				{
					if (Attributes != null)
					{
						nCount = Attributes.Count;
					}
					// The counted format starts with the number of entries, which is 0 when the
					// table is null, so a reader knows how many code/value pairs come next.
					pers.Serialize((string) null, ref nCount, 0);
				}

				if (Attributes != null)
				{
					IDictionaryEnumerator de_enum = Attributes.GetEnumerator();
					while (de_enum.MoveNext())
					{
						DictionaryEntry de = (DictionaryEntry) de_enum.Current;
						nCode = (AttributeCode) de.Key;
						objValue = de.Value;
						if (fastMode)
						{
							// In the named format each value is written under the name of its
							// code, formatted with the persistence culture.
							name = nCode.ToString(ci);
						}
						else
						{
							// In the counted format the code comes before its value, and name
							// stays null.
							pers.Serialize((string) null, nCode, (Enum) null);
						}
						// The value's type is found by the code's integer value, so entry n of
						// s_xAttributeTypes has to describe the code whose value is n.
						SerializeAttribute(saving, pers, name, ref objValue, s_xAttributeTypes[(int) nCode]);
					}
				}
			}
			else
			{
				// Loading always starts from an empty table and drops any existing overrides
				// without discarding them.
				if (Attributes == null)
				{
					Attributes = new Hashtable();
				}
				else
				{
					Attributes.Clear();
				}

				nCount = 0;
				if (fastMode)
				{	// count known
					// The named format carries no count, so every known code is tried.
					nCount = s_xAttributeTypes.Length;
				}
				else
				{
					// Reads back the count written at save time.
					pers.Serialize((string) null, ref nCount, 0);
				}

				int i;
				AttributeCode nextCode;
				// i and nextCode move together, so the type at index i is paired with code
				// TypeMask+i; this matches the save side only if TypeMask's value is 0.
				for (i = 0, nextCode = AttributeCode.TypeMask; i<nCount; i++, nextCode++)
				{
					nCode = AttributeCode.TypeMask;
					objValue = null;
					if (fastMode)
					{
						// Only codes that pers reports as present become overrides; the others
						// stay unset and fall back to Globals.
						if (SerializeAttribute(saving, pers, nextCode.ToString(ci), ref objValue, s_xAttributeTypes[i]))
						{
							// Going through SetAttribute also records the dirty flags, in Globals
							// or, when unowned, under DirtyTypes.
							this.SetAttribute(nextCode, objValue);
						}
					}
					else
					{
						// The current nCode serves only as a template of the enum type for reading
						// the next code.
						nCode = (AttributeCode) pers.Serialize((string) null, nCode, (Enum) null);
						SerializeAttribute(saving, pers, null, ref objValue, s_xAttributeTypes[(int) nCode]);
						// Stored directly, with no dirty flags recorded, unlike the named format.
						Attributes[nCode] = objValue;
					}
				}
			}
		}

		/// <summary>
		/// Both IPersistable directions go through SerializeAttributes with the same pers object.
		/// </summary>
		void IPersistable.Serialize(bool saving, IPersistBase pers)
		{
			SerializeAttributes(saving, pers);
		}
		//
		//}} CLASS Member Fucntions
		//
		//{{ CLASS Public Properties
		//
		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the element type for all elements
		//
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public ChartType TypeMask 
		{
			// Every getter below follows the same pattern: return the override if one is stored,
			// otherwise the chart-wide value, which requires Globals to be set.
			get
			{
				object objValue = GetAttribute(AttributeCode.TypeMask);
				if (objValue == null)
				{
					return Globals.m_dwTypeMask;
				}
				return (ChartType) objValue;
			}
			set
			{
				// Setters store the value and then tell the chart which parts to refresh through
				// SetPropFlag bits.
				SetAttribute(AttributeCode.TypeMask, value);
				NotifyPropertySet(SetPropFlag.W28_29);
			}
		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the cylinder series sides number.
		//
		[NotifyParentProperty(true)]
		public short CylSides 
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.CylSides);
				if (objValue == null)
				{
					return Globals.m_nCylSides;
				}
				return (short) objValue;
			}
			set
			{
				// Only 0 or a magnitude above 3 is accepted; for example 2 or -3 is ignored
				// without any change or notification, while 4 or -4 is stored.
				if (value == 0 || Math.Abs(value) > 3)
				{	// valid
					SetAttribute(AttributeCode.CylSides, value);
					NotifyPropertySet(SetPropFlag.W5);
				}
			}
		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the border style.
		//
		[NotifyParentProperty(true)]
		public bool Border 
		{
			get
			{
				// Border reads and writes the SerSmoothed code, which CopyTo applies as the
				// NoSmoothingCurve flag.
				object objValue = GetAttribute(AttributeCode.SerSmoothed);
				if (objValue == null)
				{
					// Without an override, Border is true unless the chart-wide type has
					// NoSmoothingCurve set.
					return !Globals.IsType(ChartType.NoSmoothingCurve);
				}
				return (bool) objValue;
			}
			set
			{
				// This setter always stores a bool, so Border cannot be reset through the
				// property; ShouldSerializeBorder reports whether an override exists.
				SetAttribute(AttributeCode.SerSmoothed, value);
				NotifyPropertySet(SetPropFlag.W5 | SetPropFlag.W22 | SetPropFlag.W28_29);
			}
		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the border color.
		//
		[NotifyParentProperty(true)]
		public Color BorderColor 
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.BorderColor);
				if (objValue == null)
				{
					// The fallback is the chart's BorderColor property, not a field of Globals.
					return Globals.m_pChart.BorderColor;
				}
				return (Color) objValue;
			}
			set
			{
				SetAttribute(AttributeCode.BorderColor, value);
				NotifyPropertySet(SetPropFlag.W5 | SetPropFlag.W22 | SetPropFlag.W28_29);
			}

		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the outline width.
		//
		[NotifyParentProperty(true)]
		public short LineWidth
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.LineWidth);
				if (objValue == null)
				{
					// The chart-wide border width is cast down to short.
					return (short) Globals.m_Border.Width;
				}
				return (short) objValue;
			}
			set
			{
				SetAttribute(AttributeCode.LineWidth, value);
				NotifyPropertySet(SetPropFlag.W5 | SetPropFlag.W22 | SetPropFlag.W28_29);
			}
		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the element line style
		//
		[NotifyParentProperty(true)]
		public DashStyle LineStyle
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.LineStyle);
				if (objValue == null)
				{
					return Globals.m_Border.DashStyle;
				}
				return (DashStyle) objValue;
			}
			set
			{
				SetAttribute(AttributeCode.LineStyle, value);
				NotifyPropertySet(SetPropFlag.W5 | SetPropFlag.W22 | SetPropFlag.W28_29);
			}
		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the element line start cap
		//
		[NotifyParentProperty(true)]
		[Browsable(false)]
		[DefaultValue(LineCap.Flat)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public LineCap LineStartCap
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.LineStartCap);
				if (objValue == null)
				{
					return Globals.m_Border.StartCap;
				}
				return (LineCap) objValue;
			}
			set
			{
				SetAttribute(AttributeCode.LineStartCap, value);
				NotifyPropertySet(SetPropFlag.W5 | SetPropFlag.W22 | SetPropFlag.W28_29);
			}
		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the element line end cap
		//
		[NotifyParentProperty(true)]
		[Browsable(false)]
		[DefaultValue(LineCap.Flat)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public LineCap LineEndCap
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.LineEndCap);
				if (objValue == null)
				{
					return Globals.m_Border.EndCap;
				}
				return (LineCap) objValue;
			}
			set
			{
				SetAttribute(AttributeCode.LineEndCap, value);
				NotifyPropertySet(SetPropFlag.W5 | SetPropFlag.W22 | SetPropFlag.W28_29);
			}
		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the marker shape
		//
		[NotifyParentProperty(true)]
		public MarkerShape MarkerShape
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.MarkerShape);
				if (objValue == null)
				{
					return Globals.m_nMarkerShape;
				}
				return (MarkerShape) objValue;
			}
			set
			{
				SetAttribute(AttributeCode.MarkerShape, value);
				NotifyPropertySet(SetPropFlag.W5 | SetPropFlag.W22 | SetPropFlag.W28_29);
			}
		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the appearance of the chart.
		//
		[NotifyParentProperty(true)]
		public Scheme Scheme 
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.Scheme);
				if (objValue == null)
				{
					return Globals.m_nScheme;
				}
				return (Scheme) objValue;
			}
			set
			{
				SetAttribute(AttributeCode.Scheme, value);
				NotifyPropertySet(SetPropFlag.W5 | SetPropFlag.W22 | SetPropFlag.W28_29);
			}
		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the marker size
		//
		[NotifyParentProperty(true)]
		public short MarkerSize 
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.MarkerSize);
				if (objValue == null)
				{
					return Globals.m_nMarkerSize;
				}
				return (short) objValue;
			}
			set
			{
				SetAttribute(AttributeCode.MarkerSize, value);
				NotifyPropertySet(SetPropFlag.W5);
			}
		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the volume percentage, limited to 0..100
		//
		[NotifyParentProperty(true)]
		public short Volume 
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.Volume);
				if (objValue == null)
				{
					return Globals.m_nVolume;
				}
				return (short) objValue;
			}
			set
			{
				// Clamped before storing, so 150 is saved as 100 and -5 as 0.
				SetAttribute(AttributeCode.Volume, Math.Max((short) 0, Math.Min(value, (short) 100)));
				NotifyPropertySet(SetPropFlag.W5);
			}
		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets whether to display point labels
		//
		[NotifyParentProperty(true)]
		public bool PointLabels 
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.PointLabels);
				if (objValue == null)
				{
					// Without an override, point labels follow the PointLabels bit of the
					// chart-wide type.
					return Globals.IsType(ChartType.PointLabels);
				}
				return (bool) objValue;
			}
			set
			{
				SetAttribute(AttributeCode.PointLabels, value);
				NotifyPropertySet(SetPropFlag.W5);
			}
		}

		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the position for point labels
		//
		[NotifyParentProperty(true)]
		public LabelAlign PointLabelAlign 
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.PointLabelAlign);
				if (objValue == null)
				{
					// The chart-wide value is kept in another type and cast to LabelAlign here;
					// CopyTo casts the override back to DT.
					return (LabelAlign) Globals.m_wLabelAlign;
				}
				return (LabelAlign) objValue;
			}
			set
			{
				SetAttribute(AttributeCode.PointLabelAlign, value);
				NotifyPropertySet(SetPropFlag.W5);
			}
		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the angle for point labels
		//
		[NotifyParentProperty(true)]
		public short PointLabelAngle 
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.PointLabelAngle);
				if (objValue == null)
				{
					return Globals.m_nLabelAngle;
				}
				return (short) objValue;
			}
			set
			{
				SetAttribute(AttributeCode.PointLabelAngle, value);
				NotifyPropertySet(SetPropFlag.W5);
			}
		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the color for point labels
		//
		[NotifyParentProperty(true)]
		public Color PointLabelColor
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.PointLabelColor);
				if (objValue == null)
				{
					// The fallback comes from the chart's PointLabelColor property.
					return Globals.m_pChart.PointLabelColor;
				}
				return (Color) objValue;
			}
			set
			{
				SetAttribute(AttributeCode.PointLabelColor, value);
				NotifyPropertySet(SetPropFlag.W5);
			}
		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the font for point labels
		//
		[NotifyParentProperty(true)]
		public Font PointLabelFont 
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.PointLabelFont);
				if (objValue == null)
				{
					return Globals.m_fontLabel;
				}
				return (Font) objValue;
			}
			set
			{
				// The old override font is discarded before it is replaced; when there was none,
				// null is passed.
				DrawHelpers.Discard(GetAttribute(AttributeCode.PointLabelFont));
				SetAttribute(AttributeCode.PointLabelFont, value);
				NotifyPropertySet(SetPropFlag.W5);
			}
		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the element image
		//
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Image Picture
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.Picture);
				if (objValue == null)
				{
					return Globals.m_image;
				}
				return (Image) objValue;
			}
			set
			{
				// The old override image is discarded the same way before the new one is stored.
				DrawHelpers.Discard(GetAttribute(AttributeCode.Picture));
				SetAttribute(AttributeCode.Picture, value);
				NotifyPropertySet(SetPropFlag.W5 | SetPropFlag.W22 | SetPropFlag.W28_29);
			}

		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the element color
		// NOTE: See comment for $AlternateColor
		//
		[NotifyParentProperty(true)]
		public virtual Color Color 
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.Color);
				if (objValue == null)
				{
					// With no override, the colour depends on both the series and the point index.
					return Globals.ForeColor(SeriesIndex, PointIndex);
				}
				return (Color) objValue;
			}
			set
			{
				// Color.Empty is turned into null, so setting it removes the override rather than
				// storing Empty.
				SetAttribute(AttributeCode.Color, (value != Color.Empty ? (object) value : null));
				NotifyPropertySet(SetPropFlag.W5 | SetPropFlag.W22 | SetPropFlag.W28_29);
			}

		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the element alternate color
		// NOTE: 
		// - When not set, it is derived from the element color.
		// - Setting Color.Empty removes the custom value.
		//
		[NotifyParentProperty(true)]
		public Color AlternateColor 
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.AlternateColor);
				if (objValue == null)
				{
					// Without an override, the alternate colour is derived from the default fore
					// colour through the AutoGradient border-colour rule, not from any overridden
					// Color.
					return DrawHelpers.GetBorderColor(BorderEffect.AutoGradient, Globals.ForeColor(SeriesIndex, PointIndex));
				}
				return (Color) objValue;
			}
			set
			{
				// As with Color, setting Color.Empty removes the override.
				SetAttribute(AttributeCode.AlternateColor, (value != Color.Empty ? (object) value : null));
				NotifyPropertySet(SetPropFlag.W5 | SetPropFlag.W22 | SetPropFlag.W28_29);
			}
		}

		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the element pattern
		//
		[NotifyParentProperty(true)]
		public HatchStyle Pattern 
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.Pattern);
				if (objValue == null)
				{
					// The default hatch follows the series number; for example series 3 gives
					// (HatchStyle)3.
					return (HatchStyle) SeriesIndex;
				}
				// Stored as a short, so both directions cast through short.
				return (HatchStyle) (short) objValue;
			}
			set
			{
				// Casting to short means HatchStyle values outside the short range would not
				// round-trip.
				SetAttribute(AttributeCode.Pattern, (short) value);
				NotifyPropertySet(SetPropFlag.W5 | SetPropFlag.W22 | SetPropFlag.W28_29);
			}
		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the element border effect
		//
		[NotifyParentProperty(true)]
		public BorderEffect BorderEffect 
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.BorderEffect);
				if (objValue == null)
				{
					return Globals.m_nBorderEffect;
				}
				return (BorderEffect) objValue;
			}
			set
			{
				SetAttribute(AttributeCode.BorderEffect, value);
				// BorderEffect changes also raise W4, in addition to the flags that the other
				// drawing setters use.
				NotifyPropertySet(SetPropFlag.W5 | SetPropFlag.W22 | SetPropFlag.W28_29 | SetPropFlag.W4);
			}
		}
		//
		///////////////////////////////////////////////////////////////////
		//
		// Retrieves or sets the element's corresponding url destination
		//
		[NotifyParentProperty(true)]
		public string URL 
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.URL);
				if (objValue == null)
				{
					return Globals.m_sURL;
				}
				return (string) objValue;
			}
			set
			{
				// Marks the chart's HTML output for clearing, and skips that step when unowned;
				// this setter sends no SetPropFlag notification.
				if (Globals != null)
					Globals.m_pChart.m_dirty |= ElementFlags.ClearHtml;
				// Setting null removes the URL override, and the getter then returns the
				// chart-wide URL.
				SetAttribute(AttributeCode.URL, value);
			}
		}
		//
		///////////////////////////////////////////////////////////////////
		//
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public short SeparateSlice
		{
			get
			{
				object objValue = GetAttribute(AttributeCode.SeparateSlice);
				if (objValue == null)
				{
					return Globals.m_nSeparateSlice;
				}
				return (short) objValue;
			}
			set
			{
				SetAttribute(AttributeCode.SeparateSlice, value);
				NotifyPropertySet(SetPropFlag.W5);
			}
		}

		//
		///////////////////////////////////////////////////////////////////
		//
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public object Tag
		{
			get
			{	// not stored internal
				// Returns null when unset, because Tag has no chart-wide fallback.
				return GetAttribute(AttributeCode.Tag);
			}
			set
			{
				// Any object, including one that is not drawable, is kept; it is passed to
				// DrawHelpers.Discard on Dispose.
				SetAttribute(AttributeCode.Tag, value);
				NotifyPropertySet(SetPropFlag.W5);
			}
		}
		//
		//}} CLASS Public Properties
		//
		//{{ CLASS General Helpers
		/// <devdoc>
		/// <para>
		/// Notifies global attribute store of changed
		/// </para>
		/// </devdoc>
		///
		internal void NotifyPropertySet(SetPropFlag nFlags)
		{
			// Nothing is sent while unowned; instead, dirty flags build up in the table until
			// ApplyDisplayInfo.
			if (Globals != null)
			{
				Globals.m_pChart.OnSetProp(nFlags);
			}
		}
		//
		//}} CLASS General Helpers
		//
		//{{ CLASS Reset Mechanism
		//
		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeLineStyle()
		{
			// Each ShouldSerialize method below tells the designer to persist its property only
			// when this instance holds an override for it.
			return GetAttribute(AttributeCode.LineStyle) != null;
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeLineWidth()
		{
			return GetAttribute(AttributeCode.LineWidth) != null;
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeBorder()
		{
			// Checks SerSmoothed, the code that the Border property uses for storage.
			return GetAttribute(AttributeCode.SerSmoothed) != null;
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeBorderEffect()
		{
			return GetAttribute(AttributeCode.BorderEffect) != null;
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeCylSides()
		{
			return GetAttribute(AttributeCode.CylSides) != null;
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeMarkerShape()
		{
			return GetAttribute(AttributeCode.MarkerShape) != null;
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeMarkerSize()
		{
			return GetAttribute(AttributeCode.MarkerSize) != null;
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializePattern()
		{
			return GetAttribute(AttributeCode.Pattern) != null;
		}
		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializePointLabelAlign()
		{
			return GetAttribute(AttributeCode.PointLabelAlign) != null;
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializePointLabelAngle()
		{
			return GetAttribute(AttributeCode.PointLabelAngle) != null;
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializePointLabels()
		{
			return GetAttribute(AttributeCode.PointLabels) != null;
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializePointLabelColor()
		{
			return GetAttribute(AttributeCode.PointLabelColor) != null;
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializePointLabelFont()
		{
			return GetAttribute(AttributeCode.PointLabelFont) != null;
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeScheme()
		{
			return GetAttribute(AttributeCode.Scheme) != null;
		}
		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeVolume()
		{
			return GetAttribute(AttributeCode.Volume) != null;
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeURL()
		{
			return GetAttribute(AttributeCode.URL) != null;
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeAlternateColor()
		{
			return GetAttribute(AttributeCode.AlternateColor) != null;
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeColor()
		{
			return GetAttribute(AttributeCode.Color) != null;
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeBorderColor()
		{
			return GetAttribute(AttributeCode.BorderColor) != null;
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		internal bool HasAttributes()
		{
			// The Count check also covers a table that was cleared at load time and then received
			// no values.
			return Attributes != null && Attributes.Count > 0;
		}
		//
		//}} CLASS Reset Mechanism
	}
}
