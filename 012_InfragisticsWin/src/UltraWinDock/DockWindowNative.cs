#region Using directives

using System;
using System.Drawing;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using System.Security;
using System.Security.Permissions;

#endregion Using directives

namespace Infragistics.Win.UltraWinDock
{
	#region DockWindowNative

	[ComVisible(false), SuppressUnmanagedCodeSecurity]
	internal partial class DockWindowNative
	{
		#region Constants

		/// <summary>
		/// Drawing with this operation XORs the pattern onto the screen, so drawing the same
		/// rectangle twice restores the original pixels.
		/// </summary>
		private const int PATINVERT          = 0x005A0049;	/* dest = pattern XOR dest	   */ 

		private const int SW_SHOWNA          = 8;
		private const int SW_SHOWNOACTIVATE  = 4;

		private const int SWP_NOACTIVATE     = 0x0010;
		private const int SWP_SHOWWINDOW     = 0x0040;

		private const int HWND_TOP           = 0;
		private const int SWP_NOSIZE         = 0x0001;
		private const int HWND_TOPMOST       = -1;
		private const int HWND_NOTOPMOST     = -2;

		private const int LWA_COLORKEY       = 0x00000001;
		private const int LWA_ALPHA          = 0x00000002;

		private const int SWP_NOSENDCHANGING = 0x0400;

		/// <summary>
		/// GWL_STYLE is used with GetWindowLong or SetWindowLong to retrieve information regarding the window style.
		/// </summary>
		private const int GWL_STYLE          = -16;

		private const int TVS_NOTOOLTIPS     = 0x0080;

		private const int WM_SYSCOMMAND      = 0x0112;

		/// <summary>
		/// Used in conjunction with the WM_SYSCOMMAND when calling SendMessage
		/// </summary>
		private const int SC_CLOSE           = 0xF060;

		/// <summary>
		/// Not used in this file; callers elsewhere depend on the value.
		/// </summary>
		internal const int DefaultWindowState = 36;

		#endregion Constants

		#region Methods
		/// <summary>
		///	The PatBlt function paints the specified rectangle using the brush that is
		///	currently selected into the specified device context.
		/// </summary>
		/// <param name="hdc">Handle identifying the device context</param>
		/// <param name="nXLeft">x-coordinate, in logical units, of the upper-left corner of the rectangle to be filled.</param>
		/// <param name="nYLeft">y-coordinate, in logical units, of the upper-left corner of the rectangle to be filled.</param>
		/// <param name="nWidth">Width, in logical units, of the rectangle.</param>
		/// <param name="nHeight">Height, in logical units, of the rectangle.</param>
		/// <param name="dwRop">
		/// Specifies the raster-operation code, e.g. PATINVERT, which combines the colors of the pattern
		/// with the colors of the destination rectangle by using the Boolean XOR operator.
		/// </param>
		[DllImport("gdi32.dll", SetLastError=true)]
		private static extern int PatBlt(IntPtr hdc, int nXLeft, int nYLeft, int nWidth, int nHeight, int dwRop);

		[DllImport("user32.dll", SetLastError=true)]
		private static extern IntPtr GetDC(IntPtr hWnd);

		[DllImport("user32.dll", SetLastError=true)]
		private static extern int ReleaseDC(IntPtr hWnd, IntPtr hDC);

		/*********************************
		HBITMAP CreateBitmap(      
			int nWidth,                
			int nHeight,               
			UINT cPlanes,              
			UINT cBitsPerPel,          
			CONST VOID *lpvBits              
		);
		**********************************/
		[DllImport("gdi32", ExactSpelling=true, CharSet=System.Runtime.InteropServices.CharSet.Auto)]
		private static extern IntPtr CreateBitmap(
			int p0,
			int p1,
			int p2,
			int p3,
			short[] p4);

		/**********************************
		HBRUSH CreatePatternBrush(  
			HBITMAP hbmp //   handle to bitmap to use for brush pattern 
		);
		**********************************/
		[DllImport("gdi32", ExactSpelling=true, CharSet=System.Runtime.InteropServices.CharSet.Auto)]
		private static extern IntPtr CreatePatternBrush(IntPtr p0);
		/**********************************
		BOOL DeleteObject(      
			 HGDIOBJ hObject   //   handle to graphic object
		);
		**********************************/
		[DllImport("gdi32", ExactSpelling=true, CharSet=System.Runtime.InteropServices.CharSet.Auto)]
		private static extern int DeleteObject(IntPtr p0); 
		/**********************************
		HGDIOBJ SelectObject(    
			HDC hdc,          //   handle to device context 
			HGDIOBJ hgdiobj   //   handle to object to select
		); 
		**********************************/
		[DllImport("gdi32", ExactSpelling=true, CharSet=System.Runtime.InteropServices.CharSet.Auto)]
		private static extern IntPtr SelectObject(IntPtr p0, IntPtr p1);

		/**********************************
		 BOOL SetWindowPos(  
			 HWND hWnd,             //   handle to window 
			 HWND hWndInsertAfter,  //   placement-order handle 
			 int X,                 //   horizontal position 
			 int Y,                 //   vertical position 
			 int cx,                //   width 
			 int cy,                //   height 
			 UINT uFlags            //   window-positioning options 
		);
		**********************************/
		[DllImport("user32", ExactSpelling=true, CharSet=System.Runtime.InteropServices.CharSet.Auto)]
		private static extern bool SetWindowPos(
			int p0,
			int p1,
			int p2,
			int p3,
			int p4,
			int p5,
			int p6);
		/**********************************
		BOOL ShowWindow(     
			HWND hWnd,         //   handle to window 
			int nCmdShow       //   show state 
		); 
		**********************************/
		[DllImport("user32", ExactSpelling=true, CharSet=System.Runtime.InteropServices.CharSet.Auto)]
		private static extern bool ShowWindow(
			int p0,
			int p1);

		#region GWL_STYLE
		[DllImport("user32", CharSet=System.Runtime.InteropServices.CharSet.Auto)]
		private static extern int GetWindowLong(IntPtr p0, int p1);
		[DllImport("user32", CharSet=System.Runtime.InteropServices.CharSet.Auto)]
		private static extern int SetWindowLong(IntPtr p0, int p1, int p2);
		#endregion GWL_STYLE

		#region SendMessage
		[DllImport("user32", CharSet=System.Runtime.InteropServices.CharSet.Auto)]
		private static extern int SendMessage(IntPtr p0, int p1, IntPtr p2, IntPtr p3);
		#endregion SendMessage

		#endregion Methods

		#region PatternBrush

		private static IntPtr PatternBrush
		{
			get
			{
				if ( IntPtr.Zero == patternBrush )
				{
					// The brush is released when the application exits.
					//
					Application.ApplicationExit += new EventHandler(OnAppExit);

					// An 8x8 monochrome bitmap whose rows alternate two complementary bit
					// patterns, giving a checkerboard brush for the drag outline.
					IntPtr hBitmap = CreateBitmap(
						8  ,
						8  , 
						1  ,
						1  ,
						new short[] { 0x55, (short)0xAA, 0x55, (short)0xAA, 0x55, (short)0xAA, 0x55, (short)0xAA } );

					patternBrush = CreatePatternBrush( hBitmap );

					// The pattern brush keeps its own copy of the pattern, so the bitmap can be
					// deleted right after the brush is made.
					DeleteObject( hBitmap );
				}

				return patternBrush;
			}
		}
		#endregion PatternBrush

		#region ShowForm methods

		internal static void ShowFormAtPoint( Form form, Point point, bool topmost )
		{
			try
			{
				SecurityPermission sp = new SecurityPermission( SecurityPermissionFlag.UnmanagedCode );
				sp.Assert();

				if ( !form.IsHandleCreated )
					form.CreateControl();

				int nHandle = form.Handle.ToInt32();
				// Position is set without size or activation so the form appears at the point
				// without taking focus from the current window.
				SetWindowPos(nHandle, topmost ? HWND_TOPMOST : HWND_TOP, point.X, point.Y, 0, 0, SWP_NOACTIVATE | SWP_NOSIZE);
				ShowWindow( nHandle, SW_SHOWNA );
			}
			catch( Exception )
			{
				// Managed fallback when the native calls fail: the form is shown normally, then
				// focus is handed back to the owner to approximate a non-activating show.
				form.StartPosition = FormStartPosition.Manual;
				form.TopMost = topmost;

				form.Location = point;

				form.Show();
				if ( null != form.Owner )
					form.Owner.Focus();

			}
		}
		#endregion ShowForm methods

		#region DrawReversibleFrameAutoWidth

		/// <summary>
		/// Draws a reversible frame whose border thickness is the larger of the width and height
		/// </summary>
		internal static void DrawReversibleFrameAutoWidth( Rectangle rect )
		{
			// Thickness equal to the larger side fills the whole rectangle; for a 10x40 rect, 40
			// exceeds half of either side, so one solid band is drawn.
			int width = Math.Max( rect.Width, rect.Height );

			DrawReversibleFrameBands( rect, width, Rectangle.Empty );
		}
		#endregion DrawReversibleFrameAutoWidth

		#region DrawReversibleFrame

		/// <summary>
		/// Draws a reversible frame
		/// </summary>
		internal static void DrawReversibleFrame( Rectangle rect )
		{
			DrawReversibleFrameWithClip( rect, Rectangle.Empty );
		}
		#endregion DrawReversibleFrame

		#region DrawReversibleFrameWithClip
		/// <summary>
		/// Draws the outline both for deleting and adding outline rectangles
		/// </summary>
		/// <param name="rect">The rectangle to draw an outline for</param>
		/// <param name="currentRect">The current rectangle that has been drawn; this current rectangle
		/// will be deleted (undraw'd) and rect will be drawn</param>
		internal static void DrawReversibleFrameWithClip( Rectangle rect, Rectangle currentRect )
		{
			int width = SystemInformation.FrameBorderSize.Width;

			DrawReversibleFrameBands( rect, width, currentRect );
		}
		#endregion DrawReversibleFrameWithClip

		#region DrawReversibleFrameBands
		/// <summary>
		/// Draws the outline / frame, both for deleting and adding outline rectangles
		/// </summary>
		/// <param name="rect">The rectangle to draw an outline for</param>
		/// <param name="borderThickness">border thickness</param>
		/// <param name="currentRect">The current rectangle that has been drawn; this current rectangle
		/// will be deleted (undraw'd) and rect will be drawn</param>
		internal static void DrawReversibleFrameBands( Rectangle rect, int borderThickness, Rectangle currentRect )
		{
			if ( 0 == borderThickness )
				return;

			// Same rectangle for old and new means nothing would change; erasing and redrawing it
			// would only flicker.
			if ( rect == currentRect )
				return;

			try
			{
				SecurityPermission sp = new SecurityPermission( SecurityPermissionFlag.UnmanagedCode );
				sp.Assert();

				// The old outline is XORed first to erase it, then the new one is drawn, so each
				// rectangle must be passed in exactly once per draw.
				if ( false == currentRect.IsEmpty )
					DrawResizableOutlineRect( currentRect, borderThickness );

				if ( false == rect.IsEmpty )
					DrawResizableOutlineRect( rect, borderThickness );
			}
			catch
			{
				// Managed fallback uses the same band rectangles, so erase and redraw stay
				// symmetric with the native path.
				if ( false == currentRect.IsEmpty )
				{
					Rectangle[] rects = TopDrawResizableOutlineRect( currentRect, borderThickness );

					foreach ( Rectangle rctTmp in rects )
						ControlPaint.FillReversibleRectangle( rctTmp, SystemColors.Control );
				}

				if ( false == rect.IsEmpty )
				{
					Rectangle[] rects = TopDrawResizableOutlineRect( rect, borderThickness );

					foreach ( Rectangle rctTmp in rects )
						ControlPaint.FillReversibleRectangle( rctTmp, SystemColors.Control );
				}
			}
		}
		#endregion DrawReversibleFrameBands

		#region DrawReversibleOutline
		/// <summary>
		/// Draws the resizable outline of a rectangle with the markers of the dragged edge
		/// </summary>
		/// <param name="rect">The rectangle to draw an outline for</param>
		/// <param name="edge">edge that was dragged</param>
		internal static void DrawReversibleOutline( Rectangle rect, Location edge )
		{
			int borderThickness = SystemInformation.FrameBorderSize.Width;

			DrawReversibleOutlineBands( rect, borderThickness, edge );
		}

		internal static void DrawReversibleOutlineBands( Rectangle rect, int borderThickness, Location edge )
		{
			if ( 0 == borderThickness )
				return;

			if ( 0 == rect.Width )
				return;

			if ( 0 == rect.Height )
				return;

			Rectangle[] rects = ComputeResizableOutlineRects( rect, borderThickness, edge );

			if ( null == rects )
				return;

			try
			{
				SecurityPermission sp = new SecurityPermission( SecurityPermissionFlag.UnmanagedCode );
				sp.Assert();

				DrawResizableOutlineRect( rects );
			}
			catch
			{
				foreach ( Rectangle rctTmp in rects )
					ControlPaint.FillReversibleRectangle( rctTmp, SystemColors.Control );
			}
		}

		#endregion DrawReversibleOutline

		#region GetOutlineRegion
		/// <summary>
		/// Returns the region of the resizable outline rectangle
		/// </summary>
		/// <param name="rect">The rectangle to get an outline for</param>
		/// <param name="edge">edge that was dragged</param>
		internal static Region GetOutlineRegion( Rectangle rect, Location edge )
		{
			int borderThickness = SystemInformation.FrameBorderSize.Width;
			return BuildOutlineRegion( rect, borderThickness, edge );
		}

		internal static Region BuildOutlineRegion( Rectangle rect, int borderThickness, Location edge )
		{
			// Moved to the origin so the region is relative to the rectangle rather than to the
			// screen.
			rect.Location = Point.Empty;

			Rectangle[] rects = ComputeResizableOutlineRects( rect, borderThickness, edge );

			// This guard relies on ComputeResizableOutlineRects returning either the four border
			// bands first or fewer rectangles for a plain outline.
			if ( rects.Length < 4 )
				return new Region( rect );
            
			Rectangle unionedRect = rects[0];

			for ( int i = 1; i < 4; i++ )
			{
				Rectangle iRect = rects[ i ];
				unionedRect = Rectangle.Union( unionedRect, iRect );
			}
				
			Region region = new Region( unionedRect );

			if ( rects.Length < 5 )
				return region;

			unionedRect = rects[4];

			for ( int i = 5; i < rects.Length; i++ )
			{
				Rectangle iRect = rects[ i ];
				unionedRect = Rectangle.Union( unionedRect, iRect );
			}

			region.Union( unionedRect );

			return region;
		}

		#endregion GetOutlineRegion

		#region DrawResizableOutlineRect

		private static void DrawResizableOutlineRect( Rectangle rect, int borderThickness )
		{
			// If the border bands would meet or overlap, one solid rectangle is inverted instead;
			// overlapping XOR bands would cancel each other out.
			if ( rect.Width <= borderThickness * 2 || rect.Height <= borderThickness * 2 )
			{
				Rectangle[] rects =  new Rectangle[] {
														 rect
													 };

				DrawResizableOutlineRect( rects );
			}
			else
			{
				// This is how the outline looks like. 't' represents the thickness that
				// constitutes border. All other are lines.
				//tttttttttttttttttt
				//tttt          tttt
				//t  t          t  t
				//t  t          t  t
				//t  t          t  t
				//tttt          tttt
				//tttttttttttttttttt
				Rectangle[] rects = new Rectangle[] {
														new Rectangle( rect.X, rect.Y, rect.Width, borderThickness ),
														new Rectangle( rect.Right - borderThickness, rect.Y + borderThickness, borderThickness, rect.Height - borderThickness * 2 ),
														new Rectangle( rect.X, rect.Bottom - borderThickness, rect.Width, borderThickness ),
														new Rectangle( rect.X, rect.Y + borderThickness, borderThickness, rect.Height - borderThickness * 2 )
													};

				DrawResizableOutlineRect( rects );
			}
		}

		private static bool DrawResizableOutlineRect( Rectangle[] rects )
		{
			if ( null == rects )
				return false;

			IntPtr hWnd = IntPtr.Zero;
			IntPtr hBrushOld = IntPtr.Zero;
			// A null window handle gives a device context for the whole screen, so the outline
			// draws above every window.
			IntPtr hDC = GetDC( hWnd );

			if ( hDC == IntPtr.Zero )
				throw new ArgumentOutOfRangeException();

			try
			{
				hBrushOld = SelectObject( hDC, PatternBrush );

				foreach ( Rectangle rect in rects )
					PatBlt( hDC, rect.X, rect.Y, rect.Width, rect.Height, PATINVERT );
			}
			catch
			{
				return false;
			}
			finally
			{
				// restore the previous HGDIOBJ (we don't need to release it)
				//
				SelectObject( hDC, hBrushOld );
				// release the device context
				//
				ReleaseDC( hWnd, hDC );
			}

			return true;
		}

		private static Rectangle[] TopDrawResizableOutlineRect( Rectangle rect, int borderThickness )
		{
			if ( rect.Width <= borderThickness * 2 || rect.Height <= borderThickness * 2 )
			{
				Rectangle[] rects =  new Rectangle[] {
														 rect
													 };

				return rects;
			}
			else
			{
				// This is how the outline looks like. 't' represents the thickness that
				// constitutes border. All other are lines.
				//tttttttttttttttttt
				//tttt          tttt
				//t  t          t  t
				//t  t          t  t
				//t  t          t  t
				//tttt          tttt
				//tttttttttttttttttt
				Rectangle[] rects = new Rectangle[] {
														new Rectangle( rect.X, rect.Y, rect.Width, borderThickness ),
														new Rectangle( rect.Right - borderThickness, rect.Y + borderThickness, borderThickness, rect.Height - borderThickness * 2 ),
														new Rectangle( rect.X, rect.Bottom - borderThickness, rect.Width, borderThickness ),
														new Rectangle( rect.X, rect.Y + borderThickness, borderThickness, rect.Height - borderThickness * 2 )
													};

				return rects;
			}
		}

		private static void OnAppExit( object sender, EventArgs e )
		{
			// Releases the cached brush that PatternBrush creates once per process.
			if ( IntPtr.Zero != patternBrush )
				DeleteObject( patternBrush );
		}
		#endregion DrawResizableOutlineRect

		#region TreeView and Form handling

		internal static void RefreshTreeView(TreeView tree)
		{
			if (tree == null || !tree.IsHandleCreated)
				return;

			try
			{
				SecurityPermission sp = new SecurityPermission( SecurityPermissionFlag.UnmanagedCode );
				sp.Assert();

				RedrawTreeViewNode_Impl(tree);
			}
			catch
			{
			}
		}

		internal static void CloseForm(Form form)
		{
			if (form == null || !form.IsHandleCreated || form.Disposing || form.IsDisposed)
				return;

			System.Security.Permissions.SecurityPermission sp = new SecurityPermission( SecurityPermissionFlag.UnmanagedCode );
			try
			{
				// Without unmanaged-code permission the form is closed through the managed API
				// instead of a system-close message.
				sp.Demand();
			}
			catch
			{
				form.Close();
				return;
			}


			// A system close message goes through the same path as the window's close box,
			// including its closing events.
			SendMessage_Ptr(form.Handle, WM_SYSCOMMAND, new IntPtr(SC_CLOSE), IntPtr.Zero);
		}

		private static void RedrawTreeViewNode_Impl(TreeView tree)
		{
			IntPtr hWnd = tree.Handle;

			// Only the style bits change; all other style bits are written back unchanged.
			int windowLong = GetWindowLong(hWnd, GWL_STYLE);

			// To improve perf, don't toggle the style if it is already
			// turned on
			//
			if ((windowLong & TVS_NOTOOLTIPS) != 0)
				return;

			// Setting and then clearing the no-tooltips style makes the tree view rebuild its
			// tooltip state, which refreshes it.
			SetWindowLong(hWnd, GWL_STYLE, windowLong | TVS_NOTOOLTIPS);
			SetWindowLong(hWnd, GWL_STYLE, windowLong & ~TVS_NOTOOLTIPS);
		}

		#endregion TreeView and Form handling

		#region SendMessage_Ptr methods

		private static void SendMessage_Ptr(IntPtr hWnd, int m, IntPtr lpParam1, IntPtr lpParam2)
		{
			SendMessage(hWnd, m, lpParam1, lpParam2);
		}

		#endregion SendMessage_Ptr methods

		#region Member Variables

		private static IntPtr patternBrush = IntPtr.Zero;

		#endregion Member Variables

		#region Nested Data Structures

		#region DockPoint
		[StructLayout(LayoutKind.Sequential)]
		internal struct DockPoint
		{
			internal DockPoint(int x, int y)
			{
				this.X = x;
				this.Y = y;
			}

			internal int X;
			internal int Y;

			internal Point Point
			{
				get { return new Point(this.X, this.Y);}
			}

			internal static DockPoint FromPoint(Point pt)
			{
				return new DockPoint(pt.X, pt.Y);
			}
		}

		#endregion DockPoint

		#region DockPointSet

		internal struct DockPointSet
		{
			public DockPoint First;
			public DockPoint Second;
			public DockPoint Third;
			public DockPoint Fourth;
			public DockPoint Fifth;
		}

		#endregion DockPointSet

		#endregion Nested Data Structures
	}
	#endregion DockWindowNative
}
