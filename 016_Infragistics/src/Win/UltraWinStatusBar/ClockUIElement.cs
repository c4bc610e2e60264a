/*
 * Paints a small analog clock face with twelve tick marks, a minute hand and an hour hand inside
 * the element's border rectangle. With autoUpdate the element subscribes to the shared
 * TimerManager.TimeElapsed event. On each tick it resets its time to now and invalidates itself,
 * and it drops the subscription on the first tick after disposal. DrawImage passes the stored time
 * to DrawClockImage, and invalidation is skipped while drawing is under way.
 */
#region Using directives

using System;
using System.Drawing;					// SolidBrush, Rectangle, Graphics, Point
using System.Drawing.Drawing2D;			// PixelOffsetMode

using Infragistics.Shared;
using Infragistics.Win;
using System.Windows.Forms;


#endregion

namespace Infragistics.Win.UltraWinStatusBar
{
	/// <summary>
	/// ClockUIElement
	/// </summary>
	public class ClockUIElement : UIElement
	{
		/// <summary>
		/// Sets line thickness as the smaller side over 16 in integer division, at least 1, so 40
		/// px gives 2 and 20 px gives 1.
		/// </summary>
		private const int DEFAULT_SIZE = 16;

		/// <summary>
		/// Use this Constructor
		/// </summary>
		public ClockUIElement( bool autoUpdate, UIElement parent ) : base( parent )
		{
			if ( autoUpdate )
				TimerManager.TimeElapsed += new EventHandler( OnMinuteElapsed );
		}

		private DateTime time = DateTime.Now;
		/// <summary>
		/// Current time which is used to draw the clock hands.
		/// </summary>
		public DateTime Time
		{
			get
			{
				return this.time;
			}
			set
			{
				if ( value == time )
					return;

				time = value;

				// If we are in the middle of drawing, then don't invalidate the element
				// because it could cause us to go into an infinite loop. 
				// 
				if ( !this.IsDrawing )
					this.Invalidate( );
			}
		}

		private void OnMinuteElapsed( object sender, EventArgs e )
		{
			// A disposed element stops listening to the shared timer.
			if ( this.Disposed )
			{
				TimerManager.TimeElapsed -= new EventHandler( OnMinuteElapsed );
				return;
			}

			this.time = DateTime.Now;

			if ( !this.IsDrawing && !this.Disposed && !this.ControlElement.Disposed )
				this.Invalidate( );
		}

		/// <summary>
		/// For internal use only.
		/// </summary>
		/// <param name="drawParams"></param>
		protected override void DrawImage( ref UIElementDrawParams drawParams )
		{
			this.DrawClockImage( ref drawParams, this.time );
		}

		/// <summary>
		/// Draws the clock image.
		/// </summary>
		/// <param name="drawParams"></param>
		/// <param name="time"></param>
		public void DrawClockImage( ref UIElementDrawParams drawParams, DateTime time )
		{
			Rectangle r = this.RectInsideBorders;
			Point p = r.Location;

			int min = Math.Min( r.Width, r.Height );
			double borderSize = Math.Max( min / DEFAULT_SIZE, 1 );

			Color backColor = drawParams.AppearanceData.GetBackColor( this.Enabled );
			Color foreColor = drawParams.AppearanceData.GetForeColor( this.Enabled );

			// Transparent colours fall back to the system window colours.
			if ( backColor.Equals( Color.Transparent ) )
				backColor = SystemColors.Window;
			
			if ( foreColor.Equals( Color.Transparent ) )
				foreColor = SystemColors.WindowText;
			
			SolidBrush bkBrush = null;
			SolidBrush fgBrush = null;
			Pen outlinePen = null;

			Graphics g = drawParams.Graphics;

			// Radius, reduced by half a pixel for even sizes so both parities get the same whole
			// diameter: 16 and 15 both give 7.5, a diameter of 15.
			double C = min / 2.0 - ( min + 1 ) % 2 / 2.0;

			// Afternoon hours swap the colours, filling the face with the fore colour and
			// outlining it with the back colour.
			if ( time.Hour < 12 )
			{
				bkBrush = drawParams.CreateSolidBrush( backColor );
				outlinePen = drawParams.GetPen( DrawCache.PenType.ActiveCellTracker, foreColor );
			}
			else
			{
				bkBrush = drawParams.CreateSolidBrush( foreColor );
				outlinePen = drawParams.GetPen( DrawCache.PenType.ActiveCellTracker, backColor );
			}

			PixelOffsetMode oldMode = g.PixelOffsetMode;
			g.PixelOffsetMode = PixelOffsetMode.HighQuality;

			g.FillEllipse( bkBrush, p.X, p.Y, (int)( C * 2 ), (int)( C * 2 ) );
			g.DrawEllipse( outlinePen, p.X, p.Y, (int)( C * 2 ), (int)( C * 2 ) );

			int x, y;
			x = y = (int)C;

			if ( 1.5 >= borderSize )
				fgBrush = new SolidBrush( outlinePen.Color );

			// Tick t sits t*30 degrees clockwise from twelve. Sine gives x, and cosine is
			// subtracted from y because screen y grows downward, so t=3 gives s=C and d=0, the
			// right edge.
			for ( int t = 1; t <= 12; t++ )
			{
				double A = t / 6.0;
				int s = (int)( C * Math.Sin( A * Math.PI ) );
				int d = (int)( C * Math.Cos( A * Math.PI ) );

				// Thick borders draw each tick from radius C-borderSize out to the rim; thin ones
				// plot a single pixel at the rim with fgBrush.
				if ( borderSize > 1.5 )
				{
					int a = (int)( ( C - borderSize ) * Math.Sin( A * Math.PI ) );
					int b = (int)( ( C - borderSize ) * Math.Cos( A * Math.PI ) );

					g.DrawLine( outlinePen, x + a + p.X, y - b + p.Y, x + s + p.X, y - d + p.Y );
				}
				else
				{
					int xx = x + s + p.X;
					int yy = y - d + p.Y;

					g.FillRectangle( fgBrush, xx, yy, 1, 1 );
				}
			}

			C--;

			// Minute angle in units of pi: 15 minutes gives 0.5, pointing right.
			double radians = time.Minute / 30d;

			// For thin borders the hands start one pixel right of and below the centre.
			if ( borderSize < 1.5 )
				x = y = (y+1);

			int minuteX = (int)( C * Math.Sin( radians * Math.PI ) );
			int minuteY = (int)( C * Math.Cos( radians * Math.PI ) );

			g.DrawLine( outlinePen, x + p.X, y + p.Y, x + minuteX + p.X, y - minuteY + p.Y );

			// Hour (0-23) over 6 gives the same angle for 3 and 15. Minutes are not added, so the
			// hour hand points exactly at the hour, and it is 0.7 of the minute hand's length.
			radians = time.Hour / 6d;

			int hourX = (int)( C * .7 * Math.Sin( radians * Math.PI ) );
			int hourY = (int)( C * .7 * Math.Cos( radians * Math.PI ) );

			g.DrawLine( outlinePen, x + p.X, y + p.Y, x + hourX + p.X, y - hourY + p.Y );

			// Brushes created here are disposed, and the pixel offset mode is restored below for
			// later drawing on the same Graphics.
			bkBrush.Dispose( );

			if ( null != fgBrush )
				fgBrush.Dispose( );

			g.PixelOffsetMode = oldMode;
		}
	}
}
