using System;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinDock 
{
    // Summary:
    //     Contains the Margins that can be drawn around items
    public struct Margins
    {
        //Various internal variables
        private int margin_Left;
        private int margin_Top;
        private int margin_Right;
        private int margin_Bottom;

        // Summary:
        //     Constructor for the Margins structure
        public Margins(int left, int top, int right, int bottom)
        {
            // The fields are assigned before the property setters run because a struct constructor
            // must definitely assign every field before using this.
            margin_Left = 0;
            margin_Right = 0;
            margin_Top = 0;
            margin_Bottom = 0;

            // Going through the setters makes the constructor reject a negative value with
            // ArgumentException instead of storing it.
            this.Left = left;
            this.Top = top;
            this.Right = right;
            this.Bottom = bottom;
        }


        // Summary:
        //     Property distance Margins are to the left of the items.
        public int Left
        {
            get
            {
                return this.margin_Left;
            }
            set
            {
                if (value < 0)
                {
                	//NLS String
                    throw new ArgumentException(Shared.ResourceStringLookup.GetString("LE_V2_Exception_19"));
                }
                this.margin_Left = value;
            }
        }
        // Summary:
        //     Property distance Margins are to the Right of the items.
        public int Right
        {
            get
            {

                return this.margin_Right;
            }
            set
            {

                if (value < 0)
                {
                	//NLS String
                    throw new ArgumentException(Shared.ResourceStringLookup.GetString("LE_V2_Exception_19"));
                }
                this.margin_Right = value;
            }
        }
        // Summary:
        //     Property distance Margins are on Top of the items.
        public int Top
        {
            get
            {

                return this.margin_Top;
            }
            set
            {

                if (value < 0)
                {
                	//NLS String
                    throw new ArgumentException(Shared.ResourceStringLookup.GetString("LE_V2_Exception_19"));
                }
                this.margin_Top = value;
            }
        }
        // Summary:
        //     Property distance Margins are under the items.
        public int Bottom
        {
            get
            {

                return this.margin_Bottom;
            }
            set
            {

                if (value < 0)
                {
                	//NLS String
                    throw new ArgumentException(Shared.ResourceStringLookup.GetString("LE_V2_Exception_19"));
                }
                this.margin_Bottom = value;
            }
        }
        // Summary:
        //     Increases the Margin by the given borders
        public void Inflate(UIElementBorderWidths borders, Border3DSide sides)
        {
            // Each side is adjusted only when its flag is set in sides, so Border3DSide.Left |
            // Border3DSide.Top changes just those two margins.
            if ((sides & Border3DSide.Left) == Border3DSide.Left) 
            {
                this.margin_Left += borders.Left;
            }
            if ((sides & Border3DSide.Top) == Border3DSide.Top) 
            {
                this.margin_Top += borders.Top;
            }
            if ((sides & Border3DSide.Right) == Border3DSide.Right) 
            {
                this.margin_Right += borders.Right;
            }
            if ((sides & Border3DSide.Bottom) == Border3DSide.Bottom) 
            {
                this.margin_Bottom += borders.Bottom;
            }

            // Large border widths can overflow int and wrap negative; the clamp then turns any
            // negative result into 0.
            this.EnsureCorrectMargins();
        }

        // Summary:
        //     Decreases the Margin by the given borders
        public void Deflate(UIElementBorderWidths borders, Border3DSide sides)
        {
            // Fields are changed directly here so a result below zero is clamped instead of
            // throwing as the setters would. Example: Left 2 deflated by a border of 5 ends at 0,
            // not -3.
            if ((sides & Border3DSide.Left) == Border3DSide.Left) 
            {
                this.margin_Left -= borders.Left;
            }
            if ((sides & Border3DSide.Top) == Border3DSide.Top) 
            {
                this.margin_Top -= borders.Top;
            }
            if ((sides & Border3DSide.Right) == Border3DSide.Right) 
            {
                this.margin_Right -= borders.Right;
            }
            if ((sides & Border3DSide.Bottom) == Border3DSide.Bottom) 
            {
                this.margin_Bottom -= borders.Bottom;
            }

            this.EnsureCorrectMargins();
        }

        // Summary:
        //     Makes sure all Margins are not negative, if they are then they are set to 0
        private void EnsureCorrectMargins()
        {
            // Clamping to 0 keeps the rule that every margin is non-negative, the same rule the
            // setters enforce by throwing.
            if (this.margin_Left < 0) { this.margin_Left = 0; }
            if (this.margin_Top < 0) { this.margin_Top = 0; }
            if (this.margin_Right < 0) { this.margin_Right = 0; }
            if (this.margin_Bottom < 0) { this.margin_Bottom = 0; }
        }
    }
}
