// Stand-in for the missing painting of SysaVo.ChartFX's Chart: a plain GDI+ renderer of the
// chart's series (lines, bars, scatter markers, a clustered 3D view) and its axes.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX
{
	public partial class Chart
	{
		/// <summary>The depth step, in pixels, between the series of a clustered 3D chart.</summary>
		private const int ClusterDepth = 8;

		/// <summary>The plot area of the last paint.</summary>
		internal Rectangle PlotRectangle;

		/// <summary>The gallery of every series that sets none of its own.</summary>
		public Gallery Gallery
		{
			get { return globalAttributes.m_nGallery; }
			set { globalAttributes.m_nGallery = value; OnSetProp(SetPropFlag.Gallery); }
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			PaintChart(e.Graphics, ClientRectangle);
		}

		internal void E0(IGraphicsEx gx, bool printing)
		{
			PaintChart(gx.Graphics, ClientRectangle);
		}

		internal void DZ(IGraphicsEx gx, bool printing, ref Rectangle bounds)
		{
			PaintChart(gx.Graphics, bounds);
		}

		internal void PaintChart(PaintBar what, IGraphicsEx gx, ref Rectangle bounds)
		{
			PaintChart(gx.Graphics, bounds);
		}

		/// <summary>Paints the chart into bounds. The data is read under the chart's lock, which 019 takes while it writes.</summary>
		internal void PaintChart(Graphics g, Rectangle bounds)
		{
			lock (this)
			{
				using (Brush back = new SolidBrush(BackColor))
					g.FillRectangle(back, bounds);
				if (bounds.Width < 20 || bounds.Height < 20)
					return;
				List<Axis> vertical = new List<Axis>();
				List<Axis> horizontal = new List<Axis>();
				foreach (Axis axis in axes)
				{
					if (axis != null && axis.Visible)
						(axis.IsYAxis ? vertical : horizontal).Add(axis);
				}
				int lineHeight = Font.Height;
				Rectangle plot = Rectangle.FromLTRB(bounds.Left + 8 + vertical.Count * (lineHeight * 2 + 40), bounds.Top + lineHeight / 2 + 4,
					bounds.Right - 12 - LegendWidth(g), bounds.Bottom - 8 - horizontal.Count * lineHeight * 3);
				if (chart3D && cluster)
					plot = Rectangle.FromLTRB(plot.Left, plot.Top + ClusterDepth * Math.Max(data.seriesCount - 1, 0), plot.Right - ClusterDepth * Math.Max(data.seriesCount - 1, 0), plot.Bottom);
				if (plot.Width < 4 || plot.Height < 4)
					return;
				PlotRectangle = plot;
				// In a clustered 3D chart the series behind the first stand up and to the right of it.
				int depth = chart3D && cluster ? ClusterDepth * Math.Max(data.seriesCount - 1, 0) : 0;
				Rectangle area = Rectangle.FromLTRB(plot.Left, plot.Top - depth, plot.Right + depth, plot.Bottom);
				using (Brush inside = new SolidBrush(insideColor))
					g.FillRectangle(inside, area);
				int left = plot.Left, bottom = plot.Bottom;
				foreach (Axis axis in vertical)
				{
					PaintAxis(g, axis, plot, left);
					left -= lineHeight * 2 + 40;
				}
				foreach (Axis axis in horizontal)
				{
					PaintAxis(g, axis, plot, bottom);
					bottom += lineHeight * 3;
				}
				Region clip = g.Clip;
				for (int s = data.seriesCount - 1; s >= 0; s--)
					PaintSeries(g, plot, s);
				g.Clip = clip;
				using (Pen frame = new Pen(styleGeneric.GetElementColor(ElementColor.Axis, Color.Empty)))
					g.DrawRectangle(frame, plot);
				PaintLegend(g, plot);
				DefaultBorder border = borderObject as DefaultBorder;
				if (border != null && border.Type != BorderType.None)
				{
					using (Pen pen = new Pen(border.Color))
						g.DrawRectangle(pen, bounds.X, bounds.Y, bounds.Width - 1, bounds.Height - 1);
				}
			}
		}

		/// <summary>The range an axis shows: its Min and Max, or for an autoscaled axis the range of the data it scales.</summary>
		internal void GetAxisRange(Axis axis, out double min, out double max)
		{
			min = axis.ScaleMin;
			max = axis.ScaleMax;
			if (min != double.MaxValue && max != double.MinValue && max > min)
				return;
			double dataMin = double.MaxValue, dataMax = double.MinValue;
			if (axis == axisX && !data.xValues.HasData)
			{
				dataMin = 0;
				dataMax = Math.Max(data.pointCount - 1, 1);
			}
			else
			{
				IDataArray values = (IDataArray)(axis == axisX ? data.xValues : data.values);
				for (int s = 0; s < data.seriesCount; s++)
				{
					for (int p = 0; p < data.pointCount; p++)
					{
						double v = values[s, p];
						if (ChartData.IsHidden(v))
							continue;
						dataMin = Math.Min(dataMin, v);
						dataMax = Math.Max(dataMax, v);
					}
				}
				if (dataMin > dataMax)
				{
					dataMin = 0;
					dataMax = 1;
				}
				if (axis.ForceZero)
				{
					dataMin = Math.Min(dataMin, 0);
					dataMax = Math.Max(dataMax, 0);
				}
			}
			if (dataMax <= dataMin)
				dataMax = dataMin + 1;
			if (min == double.MaxValue || min >= max)
				min = dataMin;
			if (max == double.MinValue || max <= min)
				max = dataMax;
		}

		/// <summary>The step between labels: the axis' Step, or a round step that gives about five.</summary>
		private static double GetStep(double step, double min, double max)
		{
			if (step > 0 && (max - min) / step <= 1000)
				return step;
			double raw = (max - min) / 5;
			double unit = Math.Pow(10, Math.Floor(Math.Log10(raw)));
			double f = raw / unit;
			return unit * (f < 1.5 ? 1 : f < 3.5 ? 2 : f < 7.5 ? 5 : 10);
		}

		/// <summary>Where a value stands on an axis that spans from..to pixels.</summary>
		private static float ToPixel(double value, double min, double max, int from, int to)
		{
			return (float)(from + (value - min) * (to - from) / (max - min));
		}

		/// <summary>Draws an axis at the edge position pos of the plot: line, gridlines, labels and title.</summary>
		private void PaintAxis(Graphics g, Axis axis, Rectangle plot, int pos)
		{
			double min, max;
			GetAxisRange(axis, out min, out max);
			bool vertical = axis.IsYAxis;
			Color axisColor = axis.Grid.Color;
			using (Pen gridPen = new Pen(axisColor))
			using (Pen minorPen = new Pen(Color.FromArgb(96, axisColor)))
			using (Brush textBrush = new SolidBrush(axis.TextColor))
			{
				if (axis.MinorGridlines && axis.MinorStep > 0)
				{
					double minor = GetStep(axis.MinorStep, min, max);
					for (double v = Math.Ceiling(min / minor) * minor; v <= max + minor / 1000; v += minor)
						DrawTick(g, minorPen, vertical, plot, ToPixel(v, min, max, vertical ? plot.Bottom : plot.Left, vertical ? plot.Top : plot.Right), true);
				}
				double step = GetStep(axis.Step, min, max);
				float free = float.MinValue;
				for (double v = Math.Ceiling(min / step - 1e-9) * step; v <= max + step / 1000; v += step)
				{
					float p = ToPixel(v, min, max, vertical ? plot.Bottom : plot.Left, vertical ? plot.Top : plot.Right);
					DrawTick(g, gridPen, vertical, plot, p, axis.Gridlines);
					string label = axis.LabelsFormat.FormatNumber(Math.Abs(v) < step / 1e6 ? 0 : v);
					SizeF size = g.MeasureString(label, Font);
					// A label that would overlap the one before it is left out.
					float at = vertical ? -p : p;
					if (at - (vertical ? size.Height : size.Width) / 2 < free)
						continue;
					free = at + (vertical ? size.Height : size.Width) / 2 + 2;
					if (vertical)
						g.DrawString(label, Font, textBrush, pos - 4 - size.Width, p - size.Height / 2);
					else
						g.DrawString(label, Font, textBrush, p - size.Width / 2, pos + 3);
				}
				string title = axis.AxisTitle != null ? axis.AxisTitle.Text : null;
				if (!string.IsNullOrEmpty(title))
				{
					SizeF size = g.MeasureString(title, Font);
					if (vertical)
					{
						GraphicsState state = g.Save();
						g.TranslateTransform(pos - 40 - Font.Height, plot.Top + plot.Height / 2f);
						g.RotateTransform(-90);
						g.DrawString(title, Font, textBrush, -size.Width / 2, -size.Height / 2);
						g.Restore(state);
					}
					else
						g.DrawString(title, Font, textBrush, plot.Left + (plot.Width - size.Width) / 2, pos + 3 + Font.Height);
				}
			}
		}

		private static void DrawTick(Graphics g, Pen pen, bool vertical, Rectangle plot, float p, bool across)
		{
			if (vertical)
				g.DrawLine(pen, across ? plot.Right : plot.Left, p, plot.Left - 3, p);
			else
				g.DrawLine(pen, p, across ? plot.Top : plot.Bottom, p, plot.Bottom + 3);
		}

		/// <summary>Draws series s in its gallery: a line, bars or scatter markers.</summary>
		private void PaintSeries(Graphics g, Rectangle plot, int s)
		{
			SeriesAttributes series = GetSeries(s);
			if (!series.Visible || data.pointCount == 0)
				return;
			double minX, maxX, minY, maxY;
			GetAxisRange(axisX, out minX, out maxX);
			GetAxisRange(GetAxis(null, s), out minY, out maxY);
			int depth = chart3D && cluster ? ClusterDepth * s : 0;
			plot.Offset(depth, -depth);
			g.SetClip(Rectangle.Inflate(plot, 1, 1));
			IDataArray values = (IDataArray)data.values;
			IDataArray xValues = data.xValues.HasData ? (IDataArray)data.xValues : null;
			Gallery gallery = series.Gallery;
			int points = data.pointCount;
			float slot = xValues == null ? plot.Width / (float)points : 0;
			Color color = series.Color;
			List<PointF> line = new List<PointF>();
			using (Pen pen = new Pen(color, Math.Max((int)series.LineWidth, 1)))
			using (Brush fill = new SolidBrush(color))
			using (Pen border = new Pen(series.AlternateColor))
			{
				for (int p = 0; p < points; p++)
				{
					double v = values[s, p];
					double xv = xValues != null ? xValues[s, p] : p;
					if (ChartData.IsHidden(v) || ChartData.IsHidden(xv))
					{
						DrawLine(g, pen, line);
						continue;
					}
					float x = xValues != null ? ToPixel(xv, minX, maxX, plot.Left, plot.Right) : plot.Left + slot * (p + 0.5f);
					float y = ToPixel(v, minY, maxY, plot.Bottom, plot.Top);
					if (gallery == Gallery.Bar)
					{
						float zero = ToPixel(Math.Max(minY, Math.Min(maxY, 0)), minY, maxY, plot.Bottom, plot.Top);
						float width = Math.Max((xValues != null ? plot.Width / (float)points : slot) * 0.7f, 1);
						RectangleF bar = RectangleF.FromLTRB(x - width / 2, Math.Min(y, zero), x + width / 2, Math.Max(y, zero));
						g.FillRectangle(fill, bar);
						if (width > 3)
							g.DrawRectangle(border, bar.X, bar.Y, bar.Width, bar.Height);
					}
					else if (gallery == Gallery.Scatter)
						DrawMarker(g, fill, series.MarkerShape, x, y, series.MarkerSize);
					else
					{
						line.Add(new PointF(x, y));
						if (series.MarkerShape != MarkerShape.None)
							DrawMarker(g, fill, series.MarkerShape, x, y, series.MarkerSize);
					}
				}
				DrawLine(g, pen, line);
			}
		}

		private static void DrawLine(Graphics g, Pen pen, List<PointF> line)
		{
			if (line.Count > 1)
				g.DrawLines(pen, line.ToArray());
			line.Clear();
		}

		private static void DrawMarker(Graphics g, Brush fill, MarkerShape shape, float x, float y, int size)
		{
			size = Math.Max(size, 2);
			RectangleF r = new RectangleF(x - size, y - size, size * 2, size * 2);
			if (shape == MarkerShape.Rect)
				g.FillRectangle(fill, r);
			else if (shape != MarkerShape.None)
				g.FillEllipse(fill, r);
		}

		private int LegendWidth(Graphics g)
		{
			if (!serLegBox)
				return 0;
			float width = 0;
			for (int s = 0; s < data.seriesCount; s++)
				width = Math.Max(width, g.MeasureString(serLeg[s] ?? string.Empty, Font).Width);
			return (int)width + Font.Height + 12;
		}

		/// <summary>The series legend box right of the plot: a colour swatch and SerLeg(i) per series.</summary>
		private void PaintLegend(Graphics g, Rectangle plot)
		{
			if (!serLegBox)
				return;
			int x = plot.Right + (chart3D && cluster ? ClusterDepth * Math.Max(data.seriesCount - 1, 0) : 0) + 6;
			int y = plot.Top;
			int h = Font.Height;
			using (Brush text = new SolidBrush(ForeColor))
			{
				for (int s = 0; s < data.seriesCount; s++)
				{
					if (!GetSeries(s).Visible)
						continue;
					using (Brush swatch = new SolidBrush(GetSeries(s).Color))
						g.FillRectangle(swatch, x, y + 2, h - 4, h - 4);
					g.DrawString(serLeg[s] ?? string.Empty, Font, text, x + h, y);
					y += h + 2;
				}
			}
		}
	}
}
