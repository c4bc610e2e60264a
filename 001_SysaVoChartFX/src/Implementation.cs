/*
 * Draws a slider track with a thumb and turns mouse drags into a position clamped to 0..max. It
 * also creates, registers, shows, hides and serializes a chart's legend, tool and editor bars, and
 * builds the chart's shared command bar on first use. SliderTrack.kp must run first, because it
 * stores the geometry that HitTest and UpdatePosition read. A drag then calls BeginTrack, Track
 * for each move, and EndTrack. For the two tool legend types, CreateBar fills the toolbar through
 * FillToolBar, which relies on GetCommandBar having created the chart's command bar.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Resources;
using SysaVo.ChartFX.Base;
using SysaVo.ChartFX.UI;

namespace SysaVo.ChartFX
{
	internal sealed class SliderTrack
	{
		public const int HandleSize = 8;
		/// <summary>
		/// Both rectangles are set only by kp: rectAll is the whole track and rectArrow is the
		/// thumb that HitTest checks.
		/// </summary>
		private Rectangle rectAll, rectArrow;
		/// <summary>
		/// nArrowUp is the thumb length in pixels, maxPos is the top position, and nArrowDown is
		/// the current position, kept within 0..maxPos.
		/// </summary>
		private int nArrowUp, maxPos, nArrowDown;
		private SliderFlags flags;
		/// <summary>
		/// These hold the position and mouse point from when the drag began, so each move is
		/// measured from the start rather than from the previous move.
		/// </summary>
		private int legendPos;
		private Point startPoint;

		internal bool HitTest(int x, int y)
		{
			return rectArrow.Contains(x, y);
		}
		
		internal bool UpdatePosition(int x, int y)
		{
			bool isHorz = (flags & SliderFlags.Horizontal) != 0;
			int measure = (isHorz ? rectAll.Width : rectAll.Height);
			int newpos;
			if (isHorz)
				newpos = legendPos + (x - startPoint.X) * maxPos / (measure - 3 - nArrowUp);
			else
			{
				// Dragging up raises the position. Inverted flips this to match the thumb kp draws
				// from the top.
				int offsetY = startPoint.Y - y;
				if ((flags & SliderFlags.Inverted) != 0)
					offsetY = -offsetY;
				newpos = legendPos + offsetY * maxPos / (measure - 3 - nArrowUp);
			}
			// Clamp to 0..maxPos so a drag past either end stops at the end.
			newpos = Math.Min(newpos, maxPos);
			newpos = Math.Max(newpos, 0);
			// Reports only whether the clamped position differs from the stored one.
			bool hasChanged = newpos != nArrowDown;
			nArrowDown = newpos;
			return hasChanged;
		}

		internal void Reset()
		{
		}

		internal void BeginTrack(int x, int y)
		{
			startPoint = new Point(x, y);
			// Takes the current position as the base that later moves add to.
			legendPos = nArrowDown;
		}

		internal bool Track(int x, int y)
		{
			return UpdatePosition(x, y);
		}

		internal int TrackPosition { get { return nArrowDown; } }

		internal void EndTrack()
		{
			// Keeps the dragged position as the new base.
			legendPos = nArrowDown;
		}

		/// <summary>
		/// Paints the track in rc and its thumb, which is the visible fraction of the track long and
		/// stands at pos of max.
		/// </summary>
		internal void kp(IGraphicsEx gx, SliderFlags f, Color back, Color line, ref Rectangle rc, double visible, int pos, int max)
		{
			flags = f;
			rectAll = rc;
			// A negative max counts as 0, and pos is clamped into 0..maxPos.
			maxPos = Math.Max(max, 0);
			nArrowDown = Math.Min(Math.Max(pos, 0), maxPos);
			bool isHorz = (flags & SliderFlags.Horizontal) != 0;
			int measure = isHorz ? rc.Width : rc.Height;
			// The thumb length is the visible fraction of the track, but never less than
			// HandleSize. For example, a height of 103 and visible 0.25 give 100*0.25 = 25.
			nArrowUp = Math.Max(HandleSize, (int)((measure - 3) * Math.Min(Math.Max(visible, 0.0), 1.0)));
			// A max of 0 gives offset 0, which avoids dividing by zero. Otherwise, with 75 free
			// pixels, pos 4 and max 10, the offset is 30.
			int offset = maxPos == 0 ? 0 : Math.Max(measure - 3 - nArrowUp, 0) * nArrowDown / maxPos;
			if (isHorz)
				rectArrow = new Rectangle(rc.X + 1 + offset, rc.Y + 1, nArrowUp, rc.Height - 2);
			else if ((flags & SliderFlags.Inverted) != 0)
				rectArrow = new Rectangle(rc.X + 1, rc.Y + 1 + offset, rc.Width - 2, nArrowUp);
			else
				rectArrow = new Rectangle(rc.X + 1, rc.Bottom - 2 - offset - nArrowUp, rc.Width - 2, nArrowUp);
			// Background first, then the one-pixel border, then the thumb on top.
			using (Brush brush = new SolidBrush(back))
				gx.FillRectangle(brush, rc);
			using (Pen pen = new Pen(line))
				gx.DrawRectangle(pen, rc.X, rc.Y, rc.Width - 1, rc.Height - 1);
			using (Brush brush = new SolidBrush(line))
				gx.FillRectangle(brush, rectArrow);
		}
		
		internal int Position { get { return nArrowDown; } }
		internal Rectangle TrackBounds { get { return rectAll; } }
		internal bool IsHorizontal { get { return (flags & SliderFlags.Horizontal) != 0; } }

		internal enum SliderFlags
		{
			Horizontal = 1,
			Secondary = 2,
			Inverted = 4,
			X1L = 9,
		}
	}

	internal struct ChartToolHelper
	{
		internal static bool IsBarVisible(IBarClient client)
		{
			// A null client counts as hidden.
			return client == null ? false : client.Visible;
		}

		internal static IBar CreateBar(Chart control, ChartType type)
		{
			IBarClient legend = null;
			ToolBar	 toolbar = null;
			// Each created client is also stored in its own chart field. Any other type returns
			// null without creating anything.
			switch (type)
			{
				case ChartType.Legend:
					legend = control.th = new LegendBox(false);
					break;
				case ChartType.ValueLegend:
					legend = control.tg = new LegendBox(true);
					break;
				case ChartType.ToolLegend:
					legend = toolbar = control.tm = new ToolBar();
					break;
				case ChartType.ValueToolLegend:
					legend = toolbar = control.tn = new ToolBar();
					break;
				case ChartType.DataEditor:
					legend = control.tj = new DataEditor();
					break;
				case ChartType.UserLegend:
					legend = control.userLegendBox = new UserLegendBox();
					break;
				default:
					return null;
			}

			// The toolbar is filled after its host exists.
			IBar bar = new BarHost(legend);
			if (toolbar != null)
				FillToolBar(control, toolbar, type);
			return bar;
		}

		internal static void AddBar(Chart control, IBar bar, bool add)
		{
			control.frame.Add(bar, add, control.akt);
			// DockChanged is sent only when bit 2 of rj is clear.
			if (((int)control.rj & 2) == 0)
				((IBarClient)bar).BarEvent(BarEvent.DockChanged, false);
		}

		internal static IBar GetOrCreateBar(Chart control, bool add, bool visible, IBarClient legend, ChartType type)
		{
			IBar bar;

			if (add)
			{
				// With no existing legend, a new bar is created, given its ID and added to the
				// frame. A null from CreateBar ends the call with null.
				if (legend == null)
				{
					bar = CreateBar(control, type);
					if (bar == null)
						return null;

					// id must be assigned before we can do anything with this widgets, since this function
					// is call in input properties deserialization, the ID is not yet assigned if we don't
					// do it here...
					bar.ID = (int)type;
					((IBarClient)bar).Visible = visible;

					AddBar(control, bar, true);
				}
				else
				{
					bar = legend.Bar;
					((IBarClient)bar).Visible = visible;
					// The existing bar is already in the frame, so clearing add skips PostAdd
					// below.
					add = false;
				}
			}
			else
			{
				// Removing hides any existing legend, returns null and clears the type bit.
				if (legend != null) 
					legend.Visible = false;
				bar = null;
				control.globalAttributes.m_dwTypeMask &= ~type;		
			}

			// Visible sets the type bit; PostAdd runs only for a newly created bar.
			if (visible) 
			{	
				control.globalAttributes.m_dwTypeMask |= type;
				if (add)
					control.frame.PostAdd(bar);
			}
			// The layout is marked dirty on every path.
			control.m_rDisplay.NotifySetProp(SetPropFlag.IsLayoutDirty);
			return bar;
		}

		internal static void SerializeBar(Chart control, IPersistBase pa, bool uninit, string prop, IBarClient legend, ChartType type)
		{
			IBar bar = null;
			// An existing bar is written as is. Without one, a hidden bar is created only if not
			// uninit and pa.CanSerialize(prop) is true; otherwise null is serialized.
			if (legend != null)
				bar = legend.Bar;
			else if (!uninit && pa.CanSerialize(prop))
				bar = GetOrCreateBar(control, true, false, legend, type);
			pa.Serialize(prop, bar, "LegendBox", ObjFlags.None);
		}

		internal static Command GetGalleryCommand(ICommandBar bar, Gallery index)
		{
			// Gallery values start at 1 and map from command position 44, so index 1 gives 44 and
			// index 3 gives 46.
			return bar.GetCommandFromPos((int)index - 1 + 44);
		}

		internal static void InitCommandUI() 
		{
			if (CommandBar.CmdUI == null)
				CommandBar.CmdUI = new CommandUiProvider();
		}

		internal static CommandBar GetCommandBar(Chart ctlChart, bool transition)
		{
			// The cached bar is returned unless transition is set. Transition re-initializes the
			// existing bar instead of replacing it.
			if (!transition && ctlChart.commandBar != null)
				return ctlChart.commandBar; 

			InitCommandUI();

			ResourceSet resSet = ctlChart.GetResourceSet("Tools.Commands", null);

			if (ctlChart.commandBar == null)
				ctlChart.commandBar = new CommandBar();
			CommandBar bar = ctlChart.commandBar;

			if (ctlChart.commandController == null)
				ctlChart.commandController = new ChartCommandController(ctlChart);
			((ICommandBar)bar).Init(resSet, 16, 29440, 30207, 29952);

			// After Init, command states and any gallery extension commands are refreshed.
			ctlChart.commandController.UpdateCommandStates(SetPropFlag.GfxCommand | SetPropFlag.Dimensionality |
				SetPropFlag.Stacking| SetPropFlag.Auto3D | SetPropFlag.VertLayout); 

			if (ctlChart.globalAttributes.m_pGalleryTypeEx != null)
				ctlChart.globalAttributes.m_pGalleryTypeEx.InitCommands(ctlChart.globalAttributes.m_nGalleryIndex);

			return ctlChart.commandBar;
		}

		/// <summary>
		/// Initialize tool bar
		/// </summary>
		/// <param name="legend"></param>
		private static void FillToolBar(Chart ctlChart, ToolBar legend, ChartType type)
		{
			// Ensures ctlChart.commandBar exists before the toolbar is attached to it.
			GetCommandBar(ctlChart, false);
			int [] commands;
			switch (type)
			{
				case ChartType.ToolLegend:
					// Each entry is a command ID passed to the toolbar's Init in this order.
					commands = new int [] {
											 29516, 29460, 29443, -1,
											 29470, 29520, 29521, -1,
											 29445, 29524, 29522, 29523, 29447, -1, 
											 29525, 29469, 29455, 29459, 29448, -1, 
											 29449};
					break;
				case ChartType.ValueToolLegend:
					// The value tool legend shows text without images.
					legend.ShowImages = false;
					commands = new int [] {
											 29473, 29460, 29474, 29461, 29475};
					break;
				default:
					commands = null;
					break;
			}
			legend.Commands = ctlChart.commandBar;
			((IToolBar)legend).Init(commands);
		}

		internal static void AddGalleryCommands(Chart ctlChart, IGalleryType gtype)
		{
			Bitmap bitmap = (Bitmap) gtype.GetAttr(0, GalleryAttribute.Pal, 0, null);
			// A gallery type with no bitmap adds no commands.
			if (bitmap == null) 
				return; 

			string [] itemText = (string []) gtype.GetAttr(0, GalleryAttribute.CmdString, 0, null);
			int itemCount = (int) gtype.GetAttr(0, GalleryAttribute.CmdCount, 0, null);
			CommandBar cb = GetCommandBar(ctlChart, false);
			ICommandBar cb2 = cb;

			// Dirty tracking is switched off while commands are added, then set back to its
			// earlier value.
			bool ignoreDirty = cb2.IgnoreDirty;
			cb2.IgnoreDirty = true;

			int picID = cb.AddPicture(bitmap);
			
			Command galleryPopup = cb2.GetCommandFromPos(30);
			// New items are appended after the popup's existing subcommands.
			int startPos = galleryPopup.SubCommandID.Count;
			galleryPopup.InsertSubCommands(itemCount, -1);
			for (int i = 0; i < itemCount; i++)
			{
				// Each item gets a reserved ID, the next picture index from picID, and a mapping
				// back to gallery index i.
				int itemID = cb2.GetNextReservedID();

				Command command = cb.AddCommand(itemID);
				command.Picture = picID++;
				command.Text = itemText[i];

				galleryPopup.SubCommandID[startPos++] = itemID;
				ctlChart.extensionManager.MapGalleryIndex(itemID, gtype, i);
			}

			cb2.IgnoreDirty = ignoreDirty;
		}
	}
}
