/*
 * Keeps the chart's dockable titles in order and drives them as a group. Drawing and hit testing
 * walk the list in order over one Zones array, so each title shrinks the zone for the next, and
 * HitTest returns the first title the painter detects. ExpandBounds grows a rectangle by the
 * heights of titles docked on the requested sides.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX
{
    public sealed class TitleCollection : DisplayBaseCollection
	{
		public TitleDockable this[int n]
		{
			get
			{
                // Calls FillTo with n before reading List[n]; NewItem creates TitleDockable
                // entries, which matches the cast.
                FillTo(n);
				return (TitleDockable)List[n];
			}
		}
		[EditorBrowsable(EditorBrowsableState.Never)]
		public void AddRange(TitleDockable[] items)
		{
			AddItems(items);
			// After adding, asks the display info, if attached, to update the outer XY margins.
			if (displayInfo != null)
				displayInfo.UpdateMargin(SetPropFlag.XYOuterView);
		}
		[EditorBrowsable(EditorBrowsableState.Never)]
		public void Add(TitleDockable title)
		{
            // Goes through AddRange so a single title also triggers the margin update.
            TitleDockable[] items = new TitleDockable[1];
            items[0] = title;
            AddRange(items);
		}
        public void CopyTo(Title[] items, int index)
        {
            List.CopyTo(items, index);
        }
        public int IndexOf(Title title)
        {
            return base.IndexOf(title);
        }
		protected override IRequiresDisplayInfo NewItem()
		{
			return new TitleDockable();
		}
		internal void DrawAll(SeriesPainter machine, IGraphicsEx g, Rectangle[] Zones)
		{
			if (Count == 0)
				return;
			// A zero-width rectangle makes every title lay out from Zones; DrawTitle never writes
			// it back, so it stays zero for each title.
			Rectangle Rect	= new Rectangle(0,0,0,0);
			foreach (TitleDockable y in this.List)
			{
                y.DrawTitle(machine, g, Zones, ref Rect, false);				
			}
		}
		internal void ExpandBounds(SetPropFlag type, ref Rectangle Rect, IGraphicsEx g)
		{
			SetPropFlag t;
			foreach (TitleDockable y in this.List)
			{
				t			= DrawHelpers.DockAreaToFlag(y.Dock); 
				// Only titles docked on a side included in type, with neither the Visible nor the
				// Dockable bit set, add their MeasureHeight.
				if (y != null && (t & type) != 0 && (y.Flags & (TitleFlag.Visible | TitleFlag.Dockable)) == 0)
					DrawHelpers.OffsetRectByFlag(ref Rect, t, y.MeasureHeight(g));
			}
		}
		/// <summary>
		/// Returns the first title on the given dock side that has none of the bits in flags, or
		/// null.
		/// </summary>
		internal TitleDockable FindByDock(DockArea da, TitleFlag flags)
		{
			foreach (TitleDockable y in List)
				if (y.DockArea == da && (y.Flags & flags) == 0)
					return y;
			return null;
		}
		/// <summary>
		/// Draws each title in detection mode and asks the painter after each one, so machine must
		/// not be null.
		/// </summary>
		internal IUIObject HitTest(SeriesPainter machine, IGraphicsEx g, Rectangle[] Zones)
		{
			if (Count != 0)
			{
		        Rectangle Rect = new Rectangle(0,0,0,0);
				foreach (TitleDockable y in this.List)
				{
                    y.DrawTitle(machine, g, Zones, ref Rect, false);
                    if (machine.DetectCheck())
						return y;
				}
			}
            return null;
		}
	}
}
