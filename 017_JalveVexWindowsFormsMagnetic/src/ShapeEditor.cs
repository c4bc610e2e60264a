/*
 * Paints a property-grid preview of a ShapeKinds value by filling the ShapeGenerator path in
 * yellow on a black swatch.
 */
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing.Design;
using System.Drawing.Drawing2D;

namespace JalveVex.Windows.Forms.Magnetic
{
	#region ShapeEditor

	internal class ShapeEditor : UITypeEditor 
	{
		public override bool GetPaintValueSupported(ITypeDescriptorContext context) 
		{
			return true;
		}

		public override void PaintValue(PaintValueEventArgs e) 
		{
			Rectangle r = e.Bounds;
			e.Graphics.FillRectangle(Brushes.Black, r);

			// The shape is inset one pixel on each side, e.g. a 20x14 swatch gets an 18x12 shape
			// at (1,1), leaving a black frame.
			r.X += 1;
			r.Y += 1;
			r.Width -= 2;
			r.Height -= 2;

			ShapeKinds input = (ShapeKinds)e.Value;
			GraphicsPath gp = ShapeGenerator.GenerateShape(input, r);


			e.Graphics.FillPath(Brushes.Yellow, gp);
		}
	}
	#endregion ShapeEditor

}
