// Stand-in for the missing core of SysaVo.ChartFX: the value arrays behind ChartData, the label
// lists, the persistence interface and the GDI+ wrapper that 001's painters draw through.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Drawing.Text;
using System.Globalization;
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX
{
	/// <summary>Values addressed by series and point.</summary>
	internal partial interface IDataArray
	{
		double this[int nSeries, int nPoint] { get; set; }
	}

	/// <summary>Values addressed by their index in ChartData's layout (see ChartData.GetDataIndex).</summary>
	internal partial interface IDataArrayEx
	{
		double this[int index] { get; set; }
		bool HasData { get; }
		ChartData DataObj { get; set; }
		void ClearData();
		void ReOrder(int nSeries, int nPoints, bool noSeriesData);
	}

	/// <summary>One channel of a chart's data (values, X values or initial values).</summary>
	internal sealed class DataArray : IDataArrayEx, IDataArray
	{
		private double[] items;
		private int points;
		private readonly bool isValues;

		internal DataArray(ChartData data, bool isValues, double[] items)
		{
			DataObj = data;
			this.isValues = isValues;
			this.items = items;
			points = data != null ? data.pointStride : 0;
		}

		public ChartData DataObj { get; set; }

		public bool HasData
		{
			get { return items != null; }
		}

		public double this[int index]
		{
			get { return items != null && index >= 0 && index < items.Length ? items[index] : ChartData.HiddenValue; }
			set
			{
				if (items == null)
					ReOrder(Math.Max(DataObj.seriesCount, 1), Math.Max(DataObj.pointCount, 1), false);
				items[index] = value;
			}
		}

		public double this[int nSeries, int nPoint]
		{
			get { return this[DataObj.GetDataIndex(nSeries, nPoint)]; }
			set
			{
				DataObj.AdjustSize(nSeries, nPoint);
				this[DataObj.GetDataIndex(nSeries, nPoint)] = value;
			}
		}

		public void ClearData()
		{
			items = null;
		}

		/// <summary>Lays the values out for nSeries series of nPoints points, keeping those that fit.</summary>
		public void ReOrder(int nSeries, int nPoints, bool noSeriesData)
		{
			int rows = noSeriesData || !isValues ? Math.Max(nSeries, 1) : nSeries;
			double[] next = new double[Math.Max(rows, 0) * Math.Max(nPoints, 0)];
			for (int i = 0; i < next.Length; i++)
				next[i] = ChartData.HiddenValue;
			if (items != null && points > 0)
			{
				int oldRows = items.Length / points;
				for (int s = 0; s < Math.Min(rows, oldRows); s++)
					Array.Copy(items, s * points, next, s * nPoints, Math.Min(points, nPoints));
			}
			items = next;
			points = nPoints;
		}
	}

	/// <summary>Chart.Value, Chart.XValue: the values of one channel, read and written as (series, point).</summary>
	public sealed class ChartDataObj
	{
		internal IDataArrayEx arrayRef;

		internal ChartDataObj(IDataArrayEx array)
		{
			arrayRef = array;
		}

		public double this[int nSeries, int nPoint]
		{
			get { return ((IDataArray)arrayRef)[nSeries, nPoint]; }
			set { ((IDataArray)arrayRef)[nSeries, nPoint] = value; }
		}
	}

	/// <summary>A list of labels (axis labels, legends) by index.</summary>
	public partial class LabelList : ILabelList
	{
		private static readonly LabelList empty = new LabelList(null, false);
		private readonly List<string> items = new List<string>();
		internal ChartDisplayInfo display;
		internal bool usesXData;
		internal int startIndex;

		internal LabelList(ChartDisplayInfo display)
			: this(display, false)
		{
		}

		internal LabelList(ChartDisplayInfo display, bool usesXData)
		{
			this.display = display;
			this.usesXData = usesXData;
		}

		/// <summary>An empty list, for callers that have none.</summary>
		internal static LabelList GetEmpty()
		{
			return empty;
		}

		public string this[int index]
		{
			get { return index >= 0 && index < items.Count ? items[index] : null; }
			set
			{
				while (items.Count <= index)
					items.Add(null);
				items[index] = value;
				if (display != null)
					display.NotifySetProp(SetPropFlag.LABELS);
			}
		}

		public int Count
		{
			get { return items.Count; }
		}

		/// <summary>The number of labels up to the last one set.</summary>
		internal int UsedCount
		{
			get
			{
				int n = items.Count;
				while (n > 0 && string.IsNullOrEmpty(items[n - 1]))
					n--;
				return n;
			}
		}

		public void Clear()
		{
			items.Clear();
		}

		/// <summary>The size of the widest and tallest label; truncated tells if any label is empty.</summary>
		public Size GetTextExtent(IGraphicsEx graphics, Font font, bool vertical, out bool truncated)
		{
			Size size = Size.Empty;
			truncated = false;
			foreach (string s in items)
			{
				if (string.IsNullOrEmpty(s))
					continue;
				Size sz = Size.Ceiling(graphics.MeasureString(s, font));
				size.Width = Math.Max(size.Width, vertical ? sz.Height : sz.Width);
				size.Height = Math.Max(size.Height, vertical ? sz.Width : sz.Height);
			}
			return size;
		}
	}

	/// <summary>The store that IPersistable objects read from and write to.</summary>
	public partial interface IPersistBase
	{
		int FileVersion { get; }
		int FileMask { get; }
		ObjFlags Flags { get; }
		CultureInfo Culture { get; }
		bool CanSerialize(string name);
		bool Serialize(string name, ref int value, int defaultValue);
		bool Serialize(string name, ref short value, short defaultValue);
		bool Serialize(string name, ref double value, double defaultValue);
		bool Serialize(string name, ref bool value, bool defaultValue);
		bool Serialize(string name, ref string value, string defaultValue);
		bool Serialize(string name, ref float value, float defaultValue);
		bool Serialize(string name, ref Color value, Color defaultValue);
		bool Serialize(string name, ref Image value, ObjFlags flags);
		Enum Serialize(string name, Enum value, Enum defaultValue);
		object Serialize(string name, object value, string typeName, ObjFlags flags);
		Font SerializeAsFont(string name, Font value, ObjFlags flags);
	}
}

namespace SysaVo.ChartFX.Base
{
	/// <summary>The drawing surface of 001's painters.</summary>
	public partial interface IGraphicsEx : IDisposable
	{
		Graphics Graphics { get; set; }
		Region Clip { get; set; }
		object CurrentObject { get; set; }
		GraphicsExCaps Caps { get; }
		SmoothFlags Smooth { get; set; }
		void FillRectangle(Brush brush, Rectangle rect);
		void FillRectangle(Brush brush, int x, int y, int width, int height);
		void FillRectangles(Brush brush, Rectangle[] rects);
		void DrawRectangle(Pen pen, int x, int y, int width, int height);
		void DrawLine(Pen pen, int x1, int y1, int x2, int y2);
		void DrawEllipse(Pen pen, int x, int y, int width, int height);
		void FillEllipse(Brush brush, int x, int y, int width, int height);
		void DrawArc(Pen pen, int x, int y, int width, int height, double startAngle, double sweepAngle);
		void DrawPolygon(Pen pen, Point[] points);
		void FillPolygon(Brush brush, Point[] points);
		void DrawString(string s, Font font, Brush brush, int x, int y, StringFormat format);
		void DrawImage(Image image, Rectangle rect);
		void DrawImage(Image image, int x, int y);
		void DrawImage(Image image, Rectangle dest, int srcX, int srcY, int srcWidth, int srcHeight, GraphicsUnit unit, ImageAttributes attributes);
		SizeF MeasureString(string s, Font font);
		int GetFontHeight(Font font);
	}

	/// <summary>IGraphicsEx over a System.Drawing.Graphics.</summary>
	public partial class GraphicsEx : IGraphicsEx
	{
		public GraphicsEx(Graphics graphics)
		{
			Graphics = graphics;
		}

		public Graphics Graphics { get; set; }

		public Region Clip
		{
			get { return Graphics.Clip; }
			set { Graphics.Clip = value; }
		}

		public object CurrentObject { get; set; }

		public GraphicsExCaps Caps
		{
			get { return GraphicsExCaps.Clip | GraphicsExCaps.Fill; }
		}

		public SmoothFlags Smooth
		{
			get { return smooth; }
			set
			{
				smooth = value;
				Graphics.SmoothingMode = value == SmoothFlags.None ? SmoothingMode.Default : SmoothingMode.AntiAlias;
				Graphics.TextRenderingHint = (value & SmoothFlags.AntiAliasText) != 0 ? TextRenderingHint.AntiAlias : TextRenderingHint.SystemDefault;
			}
		}
		private SmoothFlags smooth;

		public void FillRectangle(Brush brush, Rectangle rect)
		{
			Graphics.FillRectangle(brush, rect);
		}

		public void FillRectangle(Brush brush, int x, int y, int width, int height)
		{
			Graphics.FillRectangle(brush, x, y, width, height);
		}

		public void FillRectangles(Brush brush, Rectangle[] rects)
		{
			Graphics.FillRectangles(brush, rects);
		}

		public void DrawRectangle(Pen pen, int x, int y, int width, int height)
		{
			Graphics.DrawRectangle(pen, x, y, width, height);
		}

		public void DrawLine(Pen pen, int x1, int y1, int x2, int y2)
		{
			Graphics.DrawLine(pen, x1, y1, x2, y2);
		}

		public void DrawEllipse(Pen pen, int x, int y, int width, int height)
		{
			Graphics.DrawEllipse(pen, x, y, width, height);
		}

		public void FillEllipse(Brush brush, int x, int y, int width, int height)
		{
			Graphics.FillEllipse(brush, x, y, width, height);
		}

		public void DrawArc(Pen pen, int x, int y, int width, int height, double startAngle, double sweepAngle)
		{
			Graphics.DrawArc(pen, x, y, width, height, (float)startAngle, (float)sweepAngle);
		}

		public void DrawPolygon(Pen pen, Point[] points)
		{
			Graphics.DrawPolygon(pen, points);
		}

		public void FillPolygon(Brush brush, Point[] points)
		{
			Graphics.FillPolygon(brush, points);
		}

		public void DrawString(string s, Font font, Brush brush, int x, int y, StringFormat format)
		{
			Graphics.DrawString(s, font, brush, x, y, format);
		}

		public void DrawImage(Image image, Rectangle rect)
		{
			Graphics.DrawImage(image, rect);
		}

		public void DrawImage(Image image, int x, int y)
		{
			Graphics.DrawImage(image, x, y);
		}

		public void DrawImage(Image image, Rectangle dest, int srcX, int srcY, int srcWidth, int srcHeight, GraphicsUnit unit, ImageAttributes attributes)
		{
			Graphics.DrawImage(image, dest, srcX, srcY, srcWidth, srcHeight, unit, attributes);
		}

		public SizeF MeasureString(string s, Font font)
		{
			return Graphics.MeasureString(s, font);
		}

		public int GetFontHeight(Font font)
		{
			return font.Height;
		}

		public void Dispose()
		{
		}
	}
}
