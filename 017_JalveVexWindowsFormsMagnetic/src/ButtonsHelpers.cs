/*
 * Holds the shadow and highlight settings for 3D caption text and lets the Windows Forms designer
 * display, edit and serialize them. Text3DConverter shows the object as a one-line summary and
 * exposes its four properties as expandable sub-properties. It rebuilds an instance from edited
 * sub-property values and describes it for code generation through the four-argument constructor.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.ComponentModel.Design.Serialization;
using System.Reflection;
using System.Drawing.Design;
using System.Collections;
using System.Drawing.Drawing2D;
using System.ComponentModel.Design;

namespace JalveVex.Windows.Forms.Magnetic
{
	#region Text3D

	[TypeConverter(typeof(Text3DConverter))]
	public class Text3D 
	{
		public Text3D() 
		{
		}
		
		/// <summary>
		/// The converter's InstanceDescriptor looks up this exact signature, so changing its
		/// parameters breaks designer serialization.
		/// </summary>
		public Text3D(bool shadow, bool highlight, Color shadowColor, Color highlightColor) 
		{
			this.shadow = shadow;
			this.highlight = highlight;
			this.shadowColor = shadowColor;
			this.highlightColor = highlightColor;
		}
		

		[DefaultValue(true)]
		public bool Shadow 
		{ 
			get { return shadow; } 
			set { shadow = value; }
		}
		private bool shadow=true;
		
		[DefaultValue(true)]
		public bool Highlight 
		{ 
			get { return highlight; } 
			set { highlight = value; }
		}
		private bool highlight=true;
		
		[DefaultValue(typeof(Color), "DarkGray")]
		public Color ShadowColor 
		{ 
			get { return shadowColor; } 
			set { shadowColor = value; }
		}
		private Color shadowColor=Color.DarkGray;
		
		[DefaultValue(typeof(Color), "White")]
		public Color HighlightColor
		{ 
			get { return highlightColor; } 
			set { highlightColor = value; }
		}
		private Color highlightColor=Color.White;
		
	}

	class Text3DConverter : TypeConverter 
	{
		public override bool CanConvertTo(ITypeDescriptorContext context, Type type) 
		{
			if (type == typeof(InstanceDescriptor)) 
			{
				return true;
			} 
			else if (type == typeof(string)) 
			{
				return true;
			}
			return base.CanConvertTo (context, type);
		}

		public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType) 
		{
			// The value is cast before the destination is checked, so it must be a Text3D for any
			// conversion, including those passed to the base class.
			Text3D t3D = (Text3D)value;

			if (destinationType == typeof(string)) 
			{
				string strValue;
				
				// With default settings the summary reads ShadowColor = Color
				// [DarkGray],HighlightColor = Color [White]. A disabled highlight replaces the
				// second part with ,No Highlight.
				if (t3D.Shadow) 
				{
					strValue = "ShadowColor = " + t3D.ShadowColor.ToString();
				} 
				else 
				{
					strValue = "No Shadow";
				}

				if (t3D.Highlight) 
				{
					strValue += ",HighlightColor = " + t3D.HighlightColor.ToString();
				} 
				else 
				{
					strValue += ",No Highlight";
				}

				return strValue;
			} 
			else if (destinationType == typeof(InstanceDescriptor)) 
			{
				// The arguments follow the constructor's order: shadow, highlight, shadowColor,
				// highlightColor.
				ConstructorInfo ci = typeof(Text3D).GetConstructor(new Type[] {typeof(bool), typeof(bool), typeof(Color), typeof(Color)});
				InstanceDescriptor id = new InstanceDescriptor(ci, new object[] { t3D.Shadow, t3D.Highlight, t3D.ShadowColor, t3D.HighlightColor});

				return id;
			}

			return base.ConvertTo (context, culture, value, destinationType);
		}

		public override bool GetCreateInstanceSupported(ITypeDescriptorContext context) 
		{
			return true;
		}

		public override object CreateInstance(ITypeDescriptorContext context, IDictionary propertyValues) 
		{
			// Each of the four keys must hold a value of the matching type, or the cast throws.
			// Because GetCreateInstanceSupported returns true, a new instance is built this way
			// after a sub-property edit.
			return new Text3D((bool)propertyValues["Shadow"], (bool)propertyValues["Highlight"], (Color)propertyValues["ShadowColor"], (Color)propertyValues["HighlightColor"]);
		}

		public override PropertyDescriptorCollection GetProperties( ITypeDescriptorContext context, object value, Attribute[] attributes ) 
		{
			// Returns Text3D's own properties, filtered by the given attributes, as the children
			// of the expanded entry.
			PropertyDescriptorCollection props = TypeDescriptor.GetProperties(typeof(Text3D), attributes);
			return props;
		}

		public override bool GetPropertiesSupported(ITypeDescriptorContext context) 
		{
			return true;
		}

	}
	#endregion Text3D
}
