/*
 * Holds one chart title's text, colors, alignment, dock side, font and flags, and lays it out and
 * paints it along one edge of the chart. DrawTitle takes the zone rectangles for each dock side,
 * sizes the title through MeasureTitle, paints it (or fills a detection shape during hit testing)
 * and then shrinks the zone it used so the next title stacks inward. Property setters store the
 * value and then ask the attached display info to repaint or to recompute margins; with no display
 * info attached they only store. Commands change the font or color, or open an in-place TextBox
 * over the rectangle recorded at the last paint, so editing depends on an earlier DrawTitle.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using SysaVo.ChartFX.Base;
using SysaVo.ChartFX.Design;

namespace SysaVo.ChartFX
{
	/// <summary>Provides support for a single title in ChartFX.</summary>
	[DefaultProperty("Text"), ]
    public class Title : MarshalByRefObject, IRequiresDisplayInfo, IPersistable, IUIObject, IPositionable, IDisposable
	{
		internal string Caption;
		internal Color ForeColor;
		internal Color BackgroundColor;
		internal StringAlignment HorizontalAlignment;
		internal StringAlignment VerticalAlignment;
		internal StringAlignment DefaultVerticalAlignment;
		internal DockArea Dock;
		internal DockArea DefaultDock;
		internal Font CustomFont;
		/// <summary>
		/// Bit flags tested by DrawTitle and the collection: a set Visible or Dockable bit makes
		/// the title be skipped, and the DrawingArea bit decides how far the title spans along its
		/// edge.
		/// </summary>
		internal TitleFlag StateFlags;
		/// <summary>
		/// Width is the Gap and Height the LineGap; both are added to the measured text size after
		/// screen-to-printer conversion.
		/// </summary>
		internal Size Margins;
		internal string Link;

		internal string ShortTitle
		{
			get { return Caption; }
		}
		/// <summary>
		/// Title strip as last painted, before rotation; EditTitle places its TextBox from it, so
		/// it stays empty until the title has been drawn once.
		/// </summary>
		Rectangle m_rcObjPoly;
		int m_nPosition;
		bool m_bPostback;
		internal IDisplayInfo DisplayInfo;
		/// <summary>
		/// Only CustomFont is released; fonts that ResolvedFont takes from DisplayInfo or the
		/// default are left alone.
		/// </summary>
		void IDisposable.Dispose()
		{
			DrawHelpers.ReleaseFont(ref CustomFont, false);
		}
		void IRequiresDisplayInfo.SetDisplayInfo(IDisplayInfo di)
		{
			DisplayInfo = di;
		}
		/// <summary>
		/// One routine serves both directions: each call passes the current value and a default and
		/// stores what comes back. The DrawingArea bit is persisted again under its own key only
		/// when AllFiles is set, and URL only for file version 9 or later.
		/// </summary>
		void IPersistable.Serialize(bool bSave, IPersistBase pb)
		{
			pb.Serialize("Text", ref Caption, string.Empty);
			pb.Serialize("Color", ref ForeColor, Color.Empty);
			pb.Serialize("BackColor", ref BackgroundColor, Color.Transparent);
			Dock = (DockArea)pb.Serialize("Area", Dock, DockArea.Top);
			HorizontalAlignment = (StringAlignment)pb.Serialize("Alignment", HorizontalAlignment, StringAlignment.Center);
			VerticalAlignment = (StringAlignment)pb.Serialize("LineAlignment", VerticalAlignment, StringAlignment.Far);
			CustomFont = (Font)pb.SerializeAsFont("Font", CustomFont, 0);
			StateFlags = (TitleFlag)pb.Serialize("Flags", StateFlags, TitleFlag.DrawingArea);
			pb.Serialize("Postback", ref m_bPostback, false);
			if ((pb.Flags & ObjFlags.AllFiles) != 0)
				StateFlags = (TitleFlag)DrawHelpers.SerializeFlag(pb, "DrawingArea", (uint)StateFlags, (uint)TitleFlag.DrawingArea, true, true);
			if (pb.FileVersion >= 9)
				pb.Serialize("URL", ref Link, null);
		}
		int IPositionable.Position
		{
			set
			{
				m_nPosition = value;
			}
		}
		string IUIObject.GetString(UIString id)
		{
			switch (id)
			{
				case UIString.Text: return Caption;
				case UIString.URL: return Link;
			}
			return null;
		}
		/// <summary>
		/// Ignores id; every color request yields the resolved text color.
		/// </summary>
		Color IUIObject.GetColor(UIColor id)
		{
			return TextColor;
		}
		/// <summary>
		/// Acts only when the title is attached to a ChartDisplayInfo; commands not handled here
		/// set bContinue instead.
		/// </summary>
		void IUIObject.OnCommandEvent(object sender, CommandsEventArgs e)
		{
			ChartDisplayInfo bd = DisplayInfo as ChartDisplayInfo;
			if (bd == null)
				return;

			switch ((CommandID)e.nID)
			{
				case CommandID.TitleFont:
					Font = DrawHelpers.ShowFontDialog(Font);
					break;

				case CommandID.TitleColor:
					// Keeps the current alpha and takes the RGB part from the stock palette entry
					// at nID2.
					TextColor = Color.FromArgb(TextColor.A, bd.OwnerChart.StockColors.Colors[e.nID2]);
					break;

				case CommandID.EditTitle:
				{
					// For vertical docks m_rcObjPoly is a tall, narrow unrotated strip, so the box
					// gets its width and height swapped and is centred on the strip's vertical
					// midpoint.
					bool bVert		= (Dock == DockArea.Left || Dock == DockArea.Right);
					TextBox txt		= new TextBox();
					txt.Text		= Caption;
					txt.BorderStyle	= BorderStyle.FixedSingle;
					txt.ForeColor	= TextColor;
					// An opaque title background is used as is, otherwise the chart's back color;
					// if this raises SecurityException the box keeps its default back color.
					try { Color c = BackColor; txt.BackColor = (c.A == 255 ? c : bd.OwnerChart.BackColor); } catch (System.Security.SecurityException) { }
					txt.RightToLeft	= (HorizontalAlignment == StringAlignment.Far ? RightToLeft.Yes : RightToLeft.Inherit);
					if (bVert)
					{
						txt.Left	= (Dock == DockArea.Left ? m_rcObjPoly.X : m_rcObjPoly.Right - m_rcObjPoly.Height);
						txt.Top		= (m_rcObjPoly.Y + m_rcObjPoly.Bottom) / 2;
						txt.Size	= new Size(m_rcObjPoly.Height, m_rcObjPoly.Width);
					}
					else
					{
						txt.Left	= m_rcObjPoly.X;
						txt.Top		= m_rcObjPoly.Y;
						txt.Size	= new Size(m_rcObjPoly.Width, m_rcObjPoly.Height);
					}
					txt.Font		= Font;
					txt.Parent		= bd.OwnerChart.PlotArea;
					txt.Show();
					try
					{
						txt.Focus();
						txt.SelectAll();
						// LostFocus commits the edit and KeyDown handles Enter and Escape; a
						// SecurityException here leaves the box shown without these handlers.
						txt.LostFocus	+= new EventHandler(OnTitleEditLostFocus);
						txt.KeyDown		+= new KeyEventHandler(this.OnTextboxKeyDown);
					}
					catch (System.Security.SecurityException) { }
				}
					break;

				default:
					e.bContinue	= true;
					break;
			}
		}
		int IUIObject.GetCommandMenu(object sender, int nPoint, int HitCode)
		{
			return 39;
		}
		HitType IUIObject.HitType
		{
			get { return HitType.Title; }
		}
		bool IUIObject.MouseTrack(int x, int y)
		{
			return false;
		}
		/// <summary>
		/// Enter moves focus to the chart, which fires LostFocus and commits the text; Escape first
		/// puts the current Text back into the box so that commit writes back the unchanged
		/// caption.
		/// </summary>
		private void OnTextboxKeyDown(object sender, KeyEventArgs e)
		{
			ChartDisplayInfo bd = DisplayInfo as ChartDisplayInfo;
			if (e.KeyCode == Keys.Enter)
				bd.OwnerChart.Focus();
			else if (e.KeyCode == Keys.Escape)
			{
				TextBox sender2	= (TextBox)sender;
				sender2.Text	= Text;
				bd.OwnerChart.Focus();
			}
		}
		/// <summary>
		/// Commits through the Text setter so the margin is recomputed, then hides, detaches and
		/// disposes the box, which serves a single edit.
		/// </summary>
		private void OnTitleEditLostFocus(object sender, EventArgs e)
		{
			TextBox sender2	= (TextBox)sender;
			ChartDisplayInfo bd	= DisplayInfo as ChartDisplayInfo;
			Text			= sender2.Text;
			bd.OwnerChart.Focus();
			sender2.Hide();
			sender2.Parent	= null;
			sender2.Dispose();
		}
		/// <summary>
		/// Lookup order: the title's own font, then the display info's font, then
		/// DrawHelpers.CreateDefaultFont.
		/// </summary>
		internal Font ResolvedFont
		{
			get
			{
				if (CustomFont != null)
					return CustomFont;
				if (DisplayInfo != null)
					return DisplayInfo.Font;
				return DrawHelpers.CreateDefaultFont();
			}
		}
		/// <summary>
		/// Zones is indexed by (int)Dock, and Zones[4] supplies the span for titles outside the
		/// drawing area. bDrawing chooses whether only the Visible bit or also the Dockable bit
		/// skips the title. An ObjRect of zero width means lay out from Zones.
		/// </summary>
		internal void DrawTitle(SeriesPainter machine, IGraphicsEx g, Rectangle[] Zones, ref Rectangle ObjRect, bool bDrawing)
		{
            Rectangle rcArea;
			int nIndex;
			bool bVert;
            TitleFlag mask	= bDrawing ? TitleFlag.Visible : (TitleFlag.Visible | TitleFlag.Dockable);
			if ((StateFlags & mask) != 0)
				return;
			g.CurrentObject	= this;
			nIndex = (int)Dock;
			bVert	= (Dock == DockArea.Left || Dock == DockArea.Right);
			// With no given rectangle the title takes its dock zone; when the DrawingArea bit is
			// clear, its length along the edge is cut to Zones[4]'s span instead.
			if (ObjRect.Width == 0)
			{
				rcArea = new Rectangle(Zones[nIndex].X, Zones[nIndex].Y, Zones[nIndex].Width, Zones[nIndex].Height);
				if ((StateFlags & TitleFlag.DrawingArea) == 0)
				{
					if (bVert)
					{
						rcArea.Y		= Zones[4].Top;
						rcArea.Height	= Zones[4].Height;
					}
					else
					{
						rcArea.X		= Zones[4].Left;
						rcArea.Width	= Zones[4].Width;
					}
				}
			}
			else
				rcArea = ObjRect;

			// Already swapped for Left and Right, so sz.Width is the thickness across a vertical
			// edge; Left and Right also pass their own angle values to DrawText, top and bottom
			// pass 0.
			Size sz	= MeasureTitle(g, true);
			int nAngle = 
				(Dock == DockArea.Left ? 900 : 
				 Dock == DockArea.Right ? 2700 : 0);

			// Places the text-sized box in the area, then the area is narrowed to the box's
			// thickness across the edge while keeping its full length; that strip gets the
			// background and the text.
			Rectangle rcObj = DrawHelpers.AlignRectangle(ref rcArea, ref sz, bVert ? VerticalAlignment : HorizontalAlignment, 
				bVert ? HorizontalAlignment : VerticalAlignment, Dock == DockArea.Top || Dock == DockArea.Left, false);
			if (bVert)
			{
				rcArea.Width	= rcObj.Width;
				rcArea.X		= rcObj.X;
			}
			else
			{
				rcArea.Height	= rcObj.Height;
				rcArea.Y		= rcObj.Y;
			}

			// During hit detection the title's box is filled with the painter's detection brush
			// instead of being drawn; TitleCollection.HitTest then checks the result.
			if (machine != null && machine.m_bDetecting)
			{
				g.FillRectangle(machine.m_brushFill, rcObj);
			}
			else
			{
				Color clrText	= TextColor;
				Color clrBack	= BackColor;
				// Emboss style forces a black background with white text for opaque titles, and
				// black text for transparent ones.
				if (machine != null && machine.IsTypeEx(ChartTypeEx.Emboss))
				{
					if (clrBack != Color.Transparent)
					{
						clrBack		= Color.Black;
						clrText		= Color.White;
					}
					else
						clrText		= Color.Black;
				}
				if (clrBack != Color.Transparent)
				{
					Brush brush		= new SolidBrush(clrBack);
					g.FillRectangle(brush, rcArea);
					brush.Dispose();
				}
				// Stored unrotated for EditTitle.
				m_rcObjPoly	= rcArea;
				if (bVert)
					DrawHelpers.RotateRect(ref rcArea);
				
				DrawText dt		= new DrawText(clrText, HorizontalAlignment, StringAlignment.Center, DT.NoWrap,
					nAngle, nAngle, true);
				dt.DrawString(g, ResolvedFont, Caption, ref rcArea);
				dt.Dispose();
			}
			// Takes the title's thickness from its zone so later titles stack inward. With Far
			// alignment a Top title moves the zone's top down: Y=0, Height=300 and a 20-high title
			// give Y=20, Height=280, while Bottom only trims the height. Near takes the opposite
			// side, and Center leaves the zone unchanged.
			if (Zones != null)
			{
				if (VerticalAlignment == StringAlignment.Far)
				{
					switch (Dock)
					{
						case DockArea.Left:		Zones[nIndex].X			+= sz.Width;
												Zones[nIndex].Width		-= sz.Width; break;
						case DockArea.Right:	Zones[nIndex].Width		-= sz.Width; break;
						case DockArea.Top:		Zones[nIndex].Y			+= sz.Height;
												Zones[nIndex].Height	-= sz.Height; break;
						case DockArea.Bottom:	Zones[nIndex].Height	-= sz.Height; break;
					}
				}
				else if (VerticalAlignment == StringAlignment.Near)
				{
					switch (Dock)
					{
						case DockArea.Left:		Zones[nIndex].Width		-= sz.Width; break;
						case DockArea.Right:	Zones[nIndex].X			+= sz.Width;
												Zones[nIndex].Width		-= sz.Width; break;
						case DockArea.Top:		Zones[nIndex].Height	-= sz.Height; break;
						case DockArea.Bottom:	Zones[nIndex].Y			+= sz.Height;
												Zones[nIndex].Height	-= sz.Height; break;
					}
				}
			}
			g.CurrentObject = null;
		}
		/// <summary>
		/// Measures the caption with the resolved font and adds Margins converted by XScrToPrn;
		/// with bAdddingMargins true the result is swapped for Left and Right docks. Example: text
		/// 80x14 plus converted margins 2x2 gives 82x16, or 16x82 when docked left.
		/// </summary>
		internal Size MeasureTitle(IGraphicsEx g, bool bAdddingMargins)
		{
			Size sz	= g.MeasureString(Caption, ResolvedFont).ToSize();
			if (DisplayInfo != null)
			{
				sz.Width	+= DisplayInfo.XScrToPrn(Margins.Width);
				sz.Height	+= DisplayInfo.XScrToPrn(Margins.Height);
			}
			if (bAdddingMargins)
				if (Dock == DockArea.Left || Dock == DockArea.Right)
					DrawHelpers.SwapSize(ref sz);
			return sz;
		}
		internal int MeasureHeight(IGraphicsEx g)
		{
			// Passes false, so the size is never swapped and this returns the text-plus-LineGap
			// height for any dock.
			return MeasureTitle(g, false).Height;
		}

        /// <summary>
        ///This member overrides <see cref="object.ToString"/>.
		///Returns the value of the <see cref="Title.Text">Text</see> property.
        /// </summary>
		/// <returns>Returns the value of the Text property.</returns>
		public override string ToString()
		{
			return Caption;
		}
		/// <summary>Gets or sets the title's color.</summary>
		[NotifyParentProperty(true), 
		EldevexDescription("Title.TextColor")]
		public Color TextColor
		{
			get
			{
				// The stored ForeColor goes through the display info's element-color lookup;
				// ShouldSerializeTextColor checks the stored value, not this result.
				if (DisplayInfo != null)
					return DisplayInfo.GetElementColor(ElementColor.Chart, ForeColor);
				return ForeColor;
			}
			set
			{
				ForeColor	= value;
				UpdateDisplay();
			}
		}
		/// <summary>Gets or sets the title's text.</summary>
		[DefaultValue(""), NotifyParentProperty(true), 
		EldevexDescription("Title.Text")]
		public string Text
		{
			get { return Caption; }
			set
			{
				// Text and Font change the title's size, so they ask for a margin update rather
				// than just a repaint.
				Caption	= value;
				UpdateMargin();
			}
		}
		/// <summary>Indicates whether the TextColor property should be persisted.</summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeTextColor()
		{
			return ForeColor != Color.Empty;
		}
		/// <summary>Gets or sets the title's background color.</summary>
		[NotifyParentProperty(true), 
		EldevexDescription("Title.BackColor")]
		public Color BackColor
		{
			get { return BackgroundColor; }
			set
			{
				BackgroundColor	= value;
				UpdateDisplay();
			}
		}
		/// <summary>Indicates whether the BackColor property should be persisted.</summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeBackColor()
		{
			// Persisted whenever the stored color is not fully transparent.
			return BackgroundColor.A != 0;
		}
		/// <summary>Gets or sets the title's horizontal text alignment.</summary>
		[DefaultValue(StringAlignment.Center), NotifyParentProperty(true), 
		EldevexDescription("Title.Alignment")]
		public StringAlignment Alignment
		{
			get { return HorizontalAlignment; }
			set
			{
				HorizontalAlignment	= value;
				UpdateDisplay();
			}
		}
		/// <summary>Gets or sets the title's font.</summary>
		[NotifyParentProperty(true), 
		EldevexDescription("Title.Font")]
		public Font Font
		{
			get { return ResolvedFont; }
			set
			{
				DrawHelpers.ReleaseFont(ref CustomFont, false);
				CustomFont	= value;
				UpdateMargin();
			}
		}
		/// <summary>Gets or sets the title's associated URL. Used only for web applications.</summary>
		[DefaultValue(null), NotifyParentProperty(true), 
		EldevexDescription("Title.URL")]
		public string URL
		{
			get { return Link; }
			set
			{
				// Sets the owning chart's Layout flag before storing the link.
				if (DisplayInfo is ChartDisplayInfo)
					((ChartDisplayInfo)DisplayInfo).OwnerChart.ControlState |= ElementFlags.Layout;
				Link = value;
			}
		}
		/// <summary>Gets or sets the title's special flags.</summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
		public TitleFlag Flags
		{
			get { return StateFlags; }
			set
			{
				StateFlags	= value;
				UpdateDisplay();
			}
		}
		/// <summary>Gets or sets a value indicating if the title is part of the display's drawing area.</summary>
		[DefaultValue(true), NotifyParentProperty(true), 
		EldevexDescription("Title.DrawingArea")]
		public bool DrawingArea
		{
			get { return (StateFlags & TitleFlag.DrawingArea) != 0; }
			set
			{
				// Sets or clears only the DrawingArea bit and leaves the other flags intact.
				if (value)
					StateFlags	|= TitleFlag.DrawingArea;
				else
					StateFlags	&= ~TitleFlag.DrawingArea;
				UpdateDisplay();
			}
		}
		/// <summary>Gets or sets the height between two displayed text lines expressed in pixels.</summary>
		[DefaultValue(2), NotifyParentProperty(true), 
		EldevexDescription("Title.LineGap")]
		public int LineGap
		{
			get { return Margins.Height; }
			set
			{
				Margins.Height = value;
				UpdateMargin();
			}
		}
		/// <summary>Gets or sets the extra space before and after the text expressed in pixels.</summary>
		[DefaultValue(2), NotifyParentProperty(true), 
		EldevexDescription("Title.Gap")]
		public int Gap
		{
			get { return Margins.Width; }
			set
			{
				Margins.Width	= value;
				UpdateDisplay();
			}
		}
		/// <summary>Indicates whether the Font property should be persisted.</summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeFont()
		{
			return (CustomFont != null);
		}
		/// <summary>
		/// Converts the current dock side to its flag for the margin update; this helper and
		/// UpdateDisplay do nothing until SetDisplayInfo has been called.
		/// </summary>
		protected void UpdateMargin()
		{
			if (DisplayInfo != null)
				DisplayInfo.UpdateMargin(DrawHelpers.DockAreaToFlag(Dock));
		}
		protected void UpdateDisplay()
		{
			if (DisplayInfo != null)
				DisplayInfo.Repaint();
		}
    }
}
