// Stand-in members of the control suite's AppearanceData (Infragistics.Win) that the grid (part 014) uses.
using System;
using System.Drawing;

namespace Infragistics.Win
{
    public enum GradientStyle
    {
        Default = 0,
        None = 1,
        Vertical = 2,
        Horizontal = 3,
    }

    public enum ImageBackgroundOrigin
    {
        Container = 0,
        ClientArea = 1,
        WorkArea = 2,
        PrintableArea = 3,
        PrintLayout = 4,
    }

    public partial struct AppearanceData
    {
        public GradientStyle BackGradientStyle { get; set; }

        public ImageBackgroundOrigin ImageBackgroundOrigin { get; set; }

        /// <summary>Copies into target the requested properties that source has set and target has not; they leave the request.</summary>
        public static void Merge(ref AppearanceData target, AppearanceData source, ref AppearancePropFlags requestedProps)
        {
            AppearancePropFlags take = requestedProps;
            foreach (AppearancePropFlags flag in Enum.GetValues(typeof(AppearancePropFlags)))
            {
                if (flag == 0 || (take & flag) != flag || !source.HasPropertyBeenSet(flag) || target.HasPropertyBeenSet(flag))
                    continue;
                switch (flag)
                {
                    case AppearancePropFlags.BackColor: target.BackColor = source.BackColor; break;
                    case AppearancePropFlags.BackColorDisabled: target.BackColorDisabled = source.BackColorDisabled; break;
                    case AppearancePropFlags.ForeColor: target.ForeColor = source.ForeColor; break;
                    case AppearancePropFlags.ForeColorDisabled: target.ForeColorDisabled = source.ForeColorDisabled; break;
                    case AppearancePropFlags.BorderColor: target.BorderColor = source.BorderColor; break;
                    case AppearancePropFlags.BorderColor3DBase: target.BorderColor3DBase = source.BorderColor3DBase; break;
                    case AppearancePropFlags.Image: target.Image = source.Image; break;
                    case AppearancePropFlags.ImageBackground: target.ImageBackground = source.ImageBackground; break;
                    case AppearancePropFlags.ImageBackgroundStyle: target.ImageBackgroundStyle = source.ImageBackgroundStyle; break;
                    case AppearancePropFlags.ImageHAlign: target.ImageHAlign = source.ImageHAlign; break;
                    case AppearancePropFlags.ImageVAlign: target.ImageVAlign = source.ImageVAlign; break;
                    case AppearancePropFlags.TextHAlign: target.TextHAlign = source.TextHAlign; break;
                    case AppearancePropFlags.TextVAlign: target.TextVAlign = source.TextVAlign; break;
                    case AppearancePropFlags.TextTrimming: target.TextTrimming = source.TextTrimming; break;
                    case AppearancePropFlags.Cursor: target.Cursor = source.Cursor; break;
                    default: continue;
                }
                requestedProps &= ~flag;
            }
        }
    }
}
