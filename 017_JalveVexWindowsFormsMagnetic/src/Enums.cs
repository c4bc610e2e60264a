/*
 * Defines the option sets used by the controls: bevel styles, button behaviour, face painting,
 * flat style, panel markers, radio button style and shape kinds, some with alias names.
 */
using System;
using System.ComponentModel;
using System.Drawing.Design;

namespace JalveVex.Windows.Forms.Magnetic
{
	public enum BevelStyles
	{
		None = 0,
		Flat = 1,
		Single = 2,
		Double = 3,
		Raised = 4,
		Lowered = 5,
		DoubleRaised = 6,
		DoubleLowered = 7,
		FrameRaised = 8,
		FrameLowered = 9
	}

	public enum ButtonBehaviour
	{
		Normal = 0,
		CheckBox = 1,
		RadioButton = 2,
		// The names the main program uses: view buttons latch like radio buttons, the others stay
		// down until clicked again.
		OnLatch = RadioButton,
		/// <summary>
		/// These aliases share CheckBox's value, so no switch or comparison can tell them apart.
		/// </summary>
		StickyButton = CheckBox,
		OnOff = CheckBox,
		Toggle = CheckBox
	}

	public enum ButtonFaceStyle
	{
		Flat = 0,
		Gradient = 1,
		Gradient3D = 2
	}

	public enum FlatStyle3D
	{
		Normal = 0,
		Flat = 1
	}

	public enum PanelMarkerStyle
	{
		None = 0,
		Arrow = 1,
		PlusMinus = 2
	}

	public enum RadioButtonStyle
	{
		Static = 0,
		UpDown = 1
	}

	/// <summary>
	/// The editor attribute makes the property grid paint a shape preview beside each value.
	/// </summary>
	[Editor(typeof(ShapeEditor), typeof(UITypeEditor))]
	public enum ShapeKinds
	{
		Rectangle = 0,
		RoundedRectangle = 1,
		Ellipse = 2,
		Diamond = 3,
		UpArrow = 4,
		DownArrow = 5,
		LeftArrow = 6,
		RightArrow = 7,
		UpRectArrow = 8,
		DownRectArrow = 9,
		LeftRectArrow = 10,
		RightRectArrow = 11,
		UpTriangle = 12,
		DownTriangle = 13,
		LeftTriangle = 14,
		RightTriangle = 15,
		Octagon = 16,
		Parallelogram = 17,
		// The names the main program uses.
		SquareButton = Rectangle,
		RoundRectangle = RoundedRectangle,
		EllipseShape = Ellipse,
		LeftArrow90 = LeftArrow,
		RightArrow90 = RightArrow
	}
}
