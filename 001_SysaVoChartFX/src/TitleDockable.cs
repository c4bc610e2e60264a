using System.ComponentModel;
using System.Drawing;
using SysaVo.ChartFX.Design;
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX
{
	[TypeConverter("SysaVo.ChartFX.Designer.InstanceDescriptorConverter,ChartFX.Designer")]
	[DefaultProperty("Text")]
	public class TitleDockable : Title
	{
		/// <summary>Gets or sets the area where the title is docked.</summary>
		[NotifyParentProperty(true), 
		EldevexDescription("TitleDockable.DockArea")]
		public DockArea DockArea
		{
			get { return Dock; }
			set
			{
				// When FixedDock is set, assignments are silently ignored so the title stays on
				// its side.
				if ((StateFlags & TitleFlag.FixedDock) != 0)
					return;
				Dock	= value;
				UpdateMargin();
			}
		}
		/// <summary>Gets or sets the vertical text alignment for title docked in the top or bottom area.</summary>
		[NotifyParentProperty(true), 
		EldevexDescription("TitleDockable.LineAlignment")]
		public StringAlignment LineAlignment
		{
			get { return VerticalAlignment; }
			set
			{
				VerticalAlignment	= value;
				UpdateDisplay();
			}
		}
		/// <summary>
		/// Alignment and dock are only persisted when they differ from the per-instance defaults,
		/// not from fixed constants.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeLineAlignment()
		{
			return VerticalAlignment != DefaultVerticalAlignment;
		}
		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeDockArea()
		{
			return Dock != DefaultDock;
		}
	}
}
