// Stand-in for the control suite's appearance and sub-object types: the members parts 015
// (UltraWinListBar) and 013 (UltraWinEditors) call beyond those of the shared core.
using System;
using System.Drawing;
using System.IO;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Binary;

namespace Infragistics.Win
{
	/// <summary>How opaque an image is drawn.</summary>
	public enum Alpha { Default = 0, UseAlphaLevel = 1, Opaque = 2, Transparent = 3 }

	public partial struct AppearanceData
	{
		private Alpha imageBackgroundAlpha, borderAlpha;

		public Alpha BorderAlpha
		{
			get { return this.borderAlpha; }
			set { this.borderAlpha = value; this.set |= AppearancePropFlags.BorderAlpha; }
		}

		public Alpha ImageBackgroundAlpha
		{
			get { return this.imageBackgroundAlpha; }
			set { this.imageBackgroundAlpha = value; this.set |= AppearancePropFlags.ImageBackgroundAlpha; }
		}

		/// <summary>Whether any font setting is made.</summary>
		public bool HasFontData { get { return this.fontData != null && this.fontData.ShouldSerialize(); } }

		/// <summary>A new font from the base font with the font settings applied, or null if none are made.</summary>
		public Font CreateFont(Font baseFont)
		{
			return this.HasFontData ? this.fontData.CreateFont(baseFont) : null;
		}
	}
}

namespace Infragistics.Shared
{
	public partial class SubObjectBase
	{
		/// <summary>Whether the tag is worth serializing.</summary>
		protected bool ShouldSerializeTag() { return this.Tag != null; }
	}

	public partial class DisposableObject
	{
		/// <summary>A deep copy of a serializable object, made by serializing it and reading it back.</summary>
		public static object CloneSerializableObject(object source, SerializationBinder binder)
		{
			BinaryFormatter formatter = new BinaryFormatter();
			formatter.Binder = binder;
			using (MemoryStream stream = new MemoryStream())
			{
				formatter.Serialize(stream, source);
				stream.Position = 0;
				return formatter.Deserialize(stream);
			}
		}
	}

	/// <summary>The colours of highlighted items in the flat (XP) look.</summary>
	public static class XPItemColor
	{
		public static Color HighlightBorder { get { return SystemColors.Highlight; } }

		public static Color HighlightMouseDown { get { return Lighter(SystemColors.Highlight, 0.7f); } }

		public static Color HighlightMouseOver { get { return Lighter(SystemColors.Highlight, 0.85f); } }

		public static Color MenuIconArea { get { return SystemColors.Control; } }

		public static Color ToolSeparator { get { return SystemColors.ControlDark; } }

		private static Color Lighter(Color color, float lightness)
		{
			return ColorFromHLS(color.GetHue(), lightness, color.GetSaturation());
		}

		/// <summary>The colour of a hue (0 to 360), lightness and saturation (0 to 1).</summary>
		public static Color ColorFromHLS(float hue, float lightness, float saturation)
		{
			float h = hue / 360f, s = saturation, l = lightness;
			float q = l < 0.5f ? l * (1 + s) : l + s - l * s, p = 2 * l - q;
			return Color.FromArgb(Channel(p, q, h + 1f / 3), Channel(p, q, h), Channel(p, q, h - 1f / 3));
		}

		private static int Channel(float p, float q, float t)
		{
			if (t < 0) t += 1;
			if (t > 1) t -= 1;
			float v = t < 1f / 6 ? p + (q - p) * 6 * t : t < 0.5f ? q : t < 2f / 3 ? p + (q - p) * (2f / 3 - t) * 6 : p;
			return (int)Math.Round(Math.Max(0, Math.Min(1, v)) * 255);
		}
	}
}

namespace Infragistics.Win.Serialization
{
	public partial class Binder
	{
		/// <summary>The type of the name in the assembly, as the runtime finds it.</summary>
		public override Type BindToType(string assemblyName, string typeName)
		{
			return Type.GetType(typeName + ", " + assemblyName);
		}
	}
}
