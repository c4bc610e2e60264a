// Stand-in for the missing part of SysaVo.ChartFX.Borders: the stock artwork source and the two
// helpers that the borders share.
using System;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Text;
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX.Borders
{
	/// <summary>
	/// Reads a stock border's artwork from the resources embedded in this assembly under
	/// prefix.name.; this build embeds no artwork, so a stock border finds none.
	/// </summary>
	internal sealed partial class StockResourceExtractor : ResourceExtractor
	{
		private readonly string prefix;
		private StreamReader reader;

		internal StockResourceExtractor(string prefix, string name)
		{
			this.prefix = prefix + name + ".";
		}

		private Stream Open(string name)
		{
			return typeof(StockResourceExtractor).Assembly.GetManifestResourceStream(prefix + name);
		}

		public bool OpenData(string name)
		{
			CloseData();
			Stream stream = Open(name);
			if (stream == null)
				return false;
			reader = new StreamReader(stream);
			return true;
		}

		public void CloseData()
		{
			if (reader != null)
			{
				reader.Close();
				reader = null;
			}
		}

		public Image GetImage(string name)
		{
			Stream stream = Open(name);
			return stream == null ? null : Image.FromStream(stream);
		}

		public int GetInteger()
		{
			return int.Parse(GetString(), CultureInfo.InvariantCulture);
		}

		/// <summary>The next line that is not a comment; a leading '=' is dropped, as in FileResourceSource.</summary>
		public string GetString()
		{
			string line;
			do
				line = reader.ReadLine();
			while (line.StartsWith(";"));
			return line.Length != 0 && line[0] == '=' ? line.Substring(1) : line;
		}

		/// <summary>Resource names have no folders: the mask is the name, without a trailing 01, with a look number and extension.</summary>
		public string GetNameMask(string baseName, string fullName, string extension, ResourceNameOptions flags)
		{
			StringBuilder sb = new StringBuilder(Path.GetFileNameWithoutExtension(fullName));
			if ((flags & ResourceNameOptions.HasNoId) == 0 && sb.ToString().EndsWith("01"))
				sb.Length -= 2;
			if ((flags & ResourceNameOptions.HasLook) != 0)
				sb.Append("{0:d2}");
			sb.Append(extension ?? Path.GetExtension(fullName));
			return sb.ToString();
		}

		internal ResourceExtractor GetExtractor(string name)
		{
			return name == "." ? this : new StockResourceExtractor(prefix.TrimEnd('.'), name);
		}

		public void Dispose()
		{
			CloseData();
		}
	}

	internal static partial class BorderUtils
	{
		/// <summary>The source that the header's extension names, beside the given one ("." is the same one).</summary>
		internal static ResourceExtractor gw(ResourceExtractor source, string name)
		{
			FileResourceSource file = source as FileResourceSource;
			if (file != null)
				return file.GetExtractor(name);
			StockResourceExtractor stock = source as StockResourceExtractor;
			return stock != null ? stock.GetExtractor(name) : source;
		}

		/// <summary>Fills r with the background: the back adornment when there is one, else the colour.</summary>
		internal static void gy(ref PaintInfo pi, ref Rectangle r, IAdornment back, Color color, IAdornmentHost host)
		{
			if (back != null)
			{
				back.Draw(AdornmentItem.FillInternal, pi.gx, ref r, ref pi.adornmentInfo, ref pi);
				return;
			}
			if (color.IsEmpty || color == Color.Transparent)
				return;
			using (Brush brush = new SolidBrush(color))
				pi.gx.FillRectangle(brush, r);
		}
	}
}
