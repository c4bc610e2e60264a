/*
 * Steps linearly between two colours: the constructor computes per-channel increments,
 * StartBlending rewinds, and each NextColor returns the current colour and then advances; alpha
 * stays the first colour's.
 */
using System.Drawing;
using System.Runtime.InteropServices;

namespace SysaVo.ChartFX {
	[ComVisible(false)]
	public class ColorBlender {
		float r, g, b;
		float mr, mg, mb;
		float dr, dg, db;
		int a;

		public ColorBlender(Color fromColor,Color toColor,int steps) {
			a=fromColor.A;
			// The step count includes both ends: red 0 to 200 in 3 steps gives 0, 100, 200.
			steps--;
			int r1=fromColor.R;
			int g1=fromColor.G;
			int b1=fromColor.B;
			int r2=toColor.R;
			int g2=toColor.G;
			int b2=toColor.B;

			dr=(float)(r2-r1)/(float)(steps);
			dg=(float)(g2-g1)/(float)(steps);
			db=(float)(b2-b1)/(float)(steps);
			r=r1;
			g=g1;
			b=b1;

			StartBlending();
		}
		public void StartBlending() {
			mr=r; mg=g; mb=b;
		}
		public Color NextColor(){
			Color tempColor=Color.FromArgb(a, (int)mr, (int)mg, (int)mb);
			mr += dr;
			mg += dg;
			mb += db;
			return tempColor;
		}
	}
}
