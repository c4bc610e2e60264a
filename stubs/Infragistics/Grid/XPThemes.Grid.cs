// Stand-in members of the control suite's XPThemes (Infragistics.Win) that the grid (part 014) uses.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win
{
    public static class ThemedExplorer
    {
        public enum BackgroundType { ActiveSelected, ActiveSelectedNoFocus }
        public enum ExplorerButtonType { ExpandButton, CollapseButton, ExpandSelButton, CollapseSelButton }
        public enum ExplorerButtonState { Normal, Hot }
    }

    public static partial class XPThemes
    {
        /// <summary>Explorer-bar theme parts; no themes are drawn here, so drawing reports false and colours are the system ones.</summary>
        public static partial class Explorer
        {
            public static Color GroupHeaderColor { get { return SystemColors.ControlText; } }
            public static Color ActiveGroupHeaderColor { get { return SystemColors.HotTrack; } }
            public static Color SpecialGroupHeaderColor { get { return SystemColors.ActiveCaptionText; } }
            public static Color ActiveSpecialGroupHeaderColor { get { return SystemColors.HotTrack; } }

            public static bool DrawBackground(ThemedExplorer.BackgroundType type, ref UIElementDrawParams drawParams, Rectangle rect, Rectangle clipRect)
            {
                return false;
            }

            public static bool DrawButton(ThemedExplorer.ExplorerButtonType type, ThemedExplorer.ExplorerButtonState state,
                ref UIElementDrawParams drawParams, Rectangle rect, Rectangle clipRect)
            {
                return false;
            }
        }
    }

    public static partial class XPThemes
    {
        /// <summary>No operating-system themes are drawn here.</summary>
        public static bool ThemesSupported { get { return false; } }

        public static bool IsThemeActive { get { return false; } }

        public static bool AppControlsThemeThemed { get { return false; } }
    }
}
