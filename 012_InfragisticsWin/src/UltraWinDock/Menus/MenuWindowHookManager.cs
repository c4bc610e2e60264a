/*
 * Tracks context menu windows and changes how their native handles are sized and painted.
 * MenuWindowHookManager has a private constructor and a static field for a shared instance, and
 * creates on first use a cached destroy handler delegate and a Hashtable of menu managers. The
 * nested ContextMenuNativeWindow attaches to an existing menu handle and, in its WndProc, replaces
 * the system frame with border widths from its UltraContextMenuManager, lets that manager erase
 * the background, and renders WM_PRINT requests through an offscreen bitmap; after WM_DESTROY it
 * raises DestroyWindow. NativeMethods holds the user32 and gdi32 imports, constants and structures
 * that this code marshals.
 */
using System;
using System.Drawing;
using System.Collections;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Diagnostics;
using Infragistics.Win;
using Infragistics.Win.UltraWinDock;

namespace Infragistics.Win.UltraWinDock.Menus
{
	/// <summary>
	/// Contains information about registered UltraContextMenuManager instances.
	/// </summary>
	/// <seealso cref="UltraContextMenuManager"/>
	internal partial class MenuWindowHookManager : System.Object
	{
		#region Constructor (Instance)

		/// <summary>
		/// Constructor
		/// </summary>
		private MenuWindowHookManager()
		{
		}

		#endregion //Constructor (Instance)

		#region Static Variables

		/// <summary>
		/// Static slot for the shared instance; with the constructor private, only this class can
		/// create one.
		/// </summary>
		private static MenuWindowHookManager			s_UniqueInstance			= null;

		#endregion //Static Variables

		#region Private Members

		private EventHandler	destroyWindowHandler	= null;
		private Hashtable		menus					= null;

		#endregion //Private Members

		/// <summary>
		/// Contains the destroy window handler
		/// </summary>
		private EventHandler DestroyWindowHandler
		{
			// Created on first read and then cached, so every read returns the same delegate
			// object and a handler added to an event through it can be removed with the same
			// reference.
			get 
			{
				if ( this.destroyWindowHandler == null )
					this.destroyWindowHandler = new EventHandler( this.OnDestroyWindow );

				return this.destroyWindowHandler; 
			}
		}

		/// <summary>
		/// Contains a collection of UltraContextMenuManager instances.
		/// </summary>
		private Hashtable Menus
		{
			get
			{
				// Created on first use with an initial capacity of 5; the table grows past that as
				// needed.
				if ( this.menus == null )
					this.menus = new Hashtable( 5 );

				return this.menus;
			}
		}


		#region ContextMenuNativeWindow Class

		/// <summary>
		/// An object which represents a native window window handle.
		/// </summary>
		/// <seealso cref="ContextMenuNativeWindow"/>
		protected class ContextMenuNativeWindow : NativeWindow
		{
			#region Private Members

			/// <summary>
			/// Total frame width and height that the window's style bits add, measured once in the
			/// constructor and subtracted again in WindowPosChanging.
			/// </summary>
			private int							width					= 0;
			private int							height					= 0;

			/// <summary>
			/// Menu manager that supplies the border widths and does the background and non-client
			/// painting for this window.
			/// </summary>
			private UltraContextMenuManager		menu					= null;

			private NativeMethods.WindowStyle2			windowStyle				= 0;
			private NativeMethods.ExtendedWindowStyle	windowStyleEx			= 0;
			

			#endregion //Private Members

			#region Events

			/// <summary>
			/// Occurs when the specified window has been destroyed.
			/// </summary>
			public event EventHandler DestroyWindow;

			#endregion //Events

			#region Constructor (Instance)

			/// <summary>
			/// Initializes a new ContextMenuNativeWindow
			/// </summary>
			/// <param name="menu">Context menu manager</param>
			/// <param name="hwnd">Window handle</param>
			internal ContextMenuNativeWindow( UltraContextMenuManager menu, IntPtr hwnd )
			{
				this.menu = menu;

				// Keeps the style and extended style that NativeMethods.GetWindowStyle and
				// GetExtendedWindowStyle return for the handle, for the frame measurement below.
				this.windowStyle = NativeMethods.GetWindowStyle( hwnd, NativeMethods.WindowStyle2.None, NativeMethods.WindowStyle2.Border );
				this.windowStyleEx = NativeMethods.GetExtendedWindowStyle( hwnd, NativeMethods.ExtendedWindowStyle.Empty, NativeMethods.ExtendedWindowStyle.DlgModalFrame | NativeMethods.ExtendedWindowStyle.WindowEdge );

				NativeMethods.NativeRect	rect = new NativeMethods.NativeRect();

				// Inflating an all-zero rectangle by those styles leaves only the frame thickness:
				// if it comes back as (-1,-1,1,1), width and height are both 2.
				NativeMethods.AdjustWindowRectEx( ref rect, this.windowStyle, false, this.windowStyleEx );

				this.width = rect.Right - rect.Left;
				this.height = rect.Bottom - rect.Top;

				// Subclasses the handle only after the fields are set, because WndProc starts
				// receiving messages from here and reads menu, width and height.
				this.AssignHandle( hwnd );
			}

			#endregion //Constructor (Instance)

			#region ContextMenuNativeWindow

			#region Location

			/// <summary>
			/// Location, Size and DesktopBounds each call GetWindowRect afresh, so they report the
			/// current screen rectangle, frame included.
			/// </summary>
			private Point Location
			{
				get
				{
					NativeMethods.NativeRect	result = new NativeMethods.NativeRect();

					NativeMethods.GetWindowRect( this.Handle, ref result );

					return new Point( result.Left, result.Top );
				}
			}
			#endregion //Location

			#region Size

			private Size Size
			{
				get
				{
					NativeMethods.NativeRect	result = new NativeMethods.NativeRect();

					NativeMethods.GetWindowRect( this.Handle, ref result );

					return new Size( result.Right - result.Left, result.Bottom - result.Top );
				}
			}
			#endregion //Size

			#region DesktopBounds

			private Rectangle DesktopBounds
			{
				get
				{
					NativeMethods.NativeRect	result = new NativeMethods.NativeRect();

					NativeMethods.GetWindowRect( this.Handle, ref result );

					return result.ToRectangle();
				}
			}
			#endregion //DesktopBounds

			#region DisplayRectangle

			/// <summary>
			/// Starts at 0,0 and spans the whole window including the non-client border, so
			/// painting gets window-relative bounds.
			/// </summary>
			private Rectangle DisplayRectangle
			{
				get { return new Rectangle( Point.Empty, this.Size ); }
			}
			#endregion //DisplayRectangle

			#endregion //ContextMenuNativeWindow

			#region NativeWindow

			/// <summary>
			/// Window function
			/// </summary>
			/// <param name="m">Message</param>
			protected override void WndProc(ref Message m)
			{
				switch ( m.Msg )
				{
					// Represents the client area background.
					case (int)NativeMethods.WindowMessage.EraseBackground:
						{
							Graphics		g = null;
							bool			handled = false;

							try
							{
								// For this message wParam carries the device context to erase;
								// disposing the Graphics wrapper in finally does not release that
								// DC, which remains the sender's.
								g = Graphics.FromHdc( m.WParam );
							
								PaintEventArgs	paintEventArgs = new PaintEventArgs( g, this.DisplayRectangle );

								handled = this.menu.EraseBackground( paintEventArgs );
								if ( handled )
									m.Result = new IntPtr( 0 );
							}
							finally
							{
								if ( g != null )
									g.Dispose();
								g = null;
							}

							// When the menu handled erasing, returning here skips base.WndProc, so
							// the default erase never runs and never paints over the custom background.
							if ( handled )
								return;
							// When the menu did not handle erasing, break leads on to base.WndProc
							// for the default erase.
							break;
						}
					// The size or position of the window is about to change.
					case (int)NativeMethods.WindowMessage.WindowPosChanging:
						{
							NativeMethods.WindowPosition	pos = (NativeMethods.WindowPosition)m.GetLParam( typeof( NativeMethods.WindowPosition ) );

							// With SwpNoSize set the struct's width and height are ignored, so the
							// size is left alone.
							if ( ( pos.Flags & (uint)NativeMethods.WindowPosFlags.SwpNoSize ) != 0 )
								break;
							
							UIElementBorderWidths border = this.menu.GetBorderWidth();

							// Swaps the system frame for the custom border: a proposed width of
							// 100, a measured frame width of 2 and left and right borders of 3
							// each give 100 - 2 + 6 = 104.
							pos.Width -= this.width;
							pos.Height -= this.height;
							
							pos.Width += border.Left + border.Right;
							pos.Height += border.Top + border.Bottom;

							// GetLParam returned a copy, so the edited struct has to be written
							// back to the memory at lParam or the change would be lost.
							Marshal.StructureToPtr( pos, m.LParam, false );

							break;
						}
					// WPARAM = (BOOL)fCalcValidRects
					case (int)NativeMethods.WindowMessage.NcCalcSize:
						{
							// With wParam 1, lParam points to an NcCalcSizeParams whose first
							// rectangle is the proposed window rect; shrinking it by the border
							// widths reserves that space as non-client area, e.g. 0,0,100,50 with
							// 2-pixel borders becomes 2,2,98,48. When wParam is 0 the message
							// passes on unchanged.
							if ( m.WParam.ToInt32() == 1 )
							{
								NativeMethods.NcCalcSizeParams	calcSize = 
									(NativeMethods.NcCalcSizeParams)m.GetLParam( typeof( NativeMethods.NcCalcSizeParams ) );

								UIElementBorderWidths border = this.menu.GetBorderWidth();
								
								calcSize.ProposedRect.Left += border.Left;
								calcSize.ProposedRect.Right -= border.Right;

								calcSize.ProposedRect.Top += border.Top;
								calcSize.ProposedRect.Bottom -= border.Bottom;

								Marshal.StructureToPtr( calcSize, m.LParam, false );
							}

							break;
						}
					// Draws the window, including the non-client area, into the supplied device context.
					case (int)NativeMethods.WindowMessage.Print:
						{
							// Composes the whole window in an offscreen bitmap of the window's
							// size and copies it onto the DC in wParam with a single draw.
							Rectangle		displayRect	= this.DisplayRectangle;
							Bitmap			bitmap		= null;
							PaintEventArgs	e			= null;
							Graphics		g			= null;
							Graphics		target		= null;
							IntPtr			hdc			= IntPtr.Zero;

							try
							{
								bitmap = new Bitmap( displayRect.Width, displayRect.Height );
								g = Graphics.FromImage( bitmap );
								e = new PaintEventArgs( g, displayRect );

								// Background first, then the non-client border over it, before the
								// client content is added.
								this.menu.EraseBackground( e );
								this.menu.NonClientPaint( e, displayRect );

								UIElementBorderWidths border = this.menu.GetBorderWidth();

								// The raw DC of the bitmap's Graphics is needed for the viewport
								// call and the message, and it is released again before the bitmap
								// is drawn onto the target.
								hdc = g.GetHdc();

								NativeMethods.NativePoint	origin = new NativeMethods.NativePoint();
								origin.X = border.Left;
								origin.Y = border.Top;

								// Offset the client area by the border and let the window draw it.
								NativeMethods.SetViewportOrgEx( hdc, origin.X, origin.Y, ref origin );
								// m.LParam passes the print flags through unchanged to
								// WM_PRINTCLIENT.
								NativeMethods.SendMessage( m.HWnd, (int)NativeMethods.WindowMessage.PrintClient, hdc, m.LParam );

								// Restore the previous origin.
								NativeMethods.SetViewportOrgEx( hdc, origin.X, origin.Y, ref origin );

								g.ReleaseHdc( hdc );
								hdc = IntPtr.Zero;

								target = Graphics.FromHdc( m.WParam );
								target.DrawImage( bitmap, displayRect, 0, 0, displayRect.Width, displayRect.Height, GraphicsUnit.Pixel );

								// Returning here skips base.WndProc, so the default print does not
								// draw over the composed image.
								return;
							}
							catch
							{
							}
							finally
							{
								// hdc is non-zero here only when an exception came between GetHdc
								// and ReleaseHdc; it is released before g is disposed.
								if ( hdc != IntPtr.Zero )
									g.ReleaseHdc( hdc );

								if ( e != null )
									e.Dispose();

								if ( g != null )
									g.Dispose();

								if ( target != null )
									target.Dispose();

								if ( bitmap != null )
									bitmap.Dispose();
							}

							// Reached only after an exception, which the empty catch swallows; the
							// message then goes to base.WndProc for default printing.
							break;
						}
					default:
						break;
				}

				base.WndProc ( ref m );

				// Raised only after base.WndProc has handled WM_DESTROY, and only when a handler
				// is attached.
				if ( m.Msg == (int)NativeMethods.WindowMessage.Destroy && this.DestroyWindow != null )
					this.DestroyWindow( this, EventArgs.Empty );
			}

			#endregion //NativeWindow
		}

		#endregion //ContextMenuNativeWindow Class
	}

	#region Native Window Wrappers

	[ComVisibleAttribute(false),System.Security.SuppressUnmanagedCodeSecurityAttribute()]
	internal partial class NativeMethods
	{
		#region User32.dll Interop

		[DllImport("user32.dll")]
		internal static extern int GetClassName( IntPtr hWnd, System.Text.StringBuilder lpClassName, int nMaxCount );

		[DllImport("user32.dll")]
		internal static extern int GetWindowRect( IntPtr hWnd, ref NativeRect rect );

		/// <summary>
		/// Private, so only code inside NativeMethods can call these two.
		/// </summary>
		[DllImport("user32.dll")]
		private static extern int GetWindowLong( IntPtr hWnd, WindowLongIndex windowLongIndex );
		
		[DllImport("user32.dll")]
		private static extern int SetWindowLong( IntPtr hWnd, WindowLongIndex windowLongIndex, int value );

		[DllImport("user32.dll")]
		internal static extern bool AdjustWindowRectEx(ref NativeRect lpRect, WindowStyle2 dwStyle, bool bMenu, ExtendedWindowStyle dwExStyle);

		[DllImport("user32", CharSet=CharSet.Auto)]
		internal static extern IntPtr SetWindowsHookEx( HookType hook, HookProcedure lpfn, int hmod, int dwThreadId );
		
		[DllImport("user32", ExactSpelling=true, CharSet=CharSet.Auto)]
		internal static extern int CallNextHookEx( IntPtr hhook, int code, IntPtr wParam, IntPtr lParam );

		[DllImport("user32", ExactSpelling=true, CharSet=CharSet.Auto)]
		internal static extern bool UnhookWindowsHookEx( IntPtr hhook );

		[DllImport("user32")]
		internal static extern bool IsWindow(IntPtr hWnd);

		/// <summary>
		/// A DC from GetWindowDC has to be handed back through ReleaseDC with the same window
		/// handle.
		/// </summary>
		[DllImport("user32")]
		internal static extern IntPtr GetWindowDC(IntPtr hWnd);

		[DllImport("user32")]
		internal static extern int ReleaseDC(IntPtr hWnd, IntPtr hDC);

		[DllImport("gdi32")]
		internal static extern int GetRgnBox(IntPtr hRgn, ref NativeRect lpRect);

		[DllImport("user32.dll")]
		internal static extern int SendMessage(IntPtr hWnd, int msg, IntPtr wParam, IntPtr lParam);

		/// <summary>
		/// The previous origin is written to oldPoint, which is how the Print case restores it by
		/// passing those values back on a second call.
		/// </summary>
		[DllImport("gdi32")]
		internal static extern int SetViewportOrgEx(IntPtr hDC, int x, int y, ref NativePoint oldPoint);

		#endregion //User32.dll Interop

		#region Enumerations

		#region WindowMessage Enum
		
		/// <summary>
		/// Members carry the Win32 message identifiers their names denote; the WndProc switch casts
		/// them to int to compare with Message.Msg.
		/// </summary>
		internal enum WindowMessage
		{
			Create = 1,
			EraseBackground = 20,
			WindowPosChanging = 70,
			WindowPosChanged = 71,
			Destroy = 130,
			NcCalcSize = 131,
			NcPaint = 133,
			EnterMenuLoop = 529,
			ExitMenuLoop = 530,
			Print = 791,
			PrintClient = 792
		}
		#endregion //WindowMessage Enum

		#region WindowStyle2 Enum
		/// <summary>
		/// Several members are aliases sharing a value with another member, so converting such a
		/// value to text yields only one of the names.
		/// </summary>
		[FlagsAttribute]
		internal enum WindowStyle2
		{
			None = 0x0,
			Popup = unchecked((int)0x80000000),
			Child = 0x40000000,
			Minimize = 0x20000000,
			Visible = 0x10000000,
			Disabled = 0x8000000,
			ClipSiblings = 0x4000000,
			ClipChildren = 0x2000000,
			Maximize = 0x1000000,
			Caption = 0xC00000,
			Border = 0x800000,
			DialogFrame = 0x400000,
			VerticalScroll = 0x200000,
			HorizontalScroll = 0x100000,
			SystemMenu = 0x80000,
			ThickFrame = 0x40000,
			Group = 0x20000,
			TabStop = 0x10000,
			GroupAlias = 0x20000,
			TabStopAlias = 0x10000,
			ZeroAlias = 0x0,
			MinimizeAlias = 0x20000000,
			ThickFrameAlias = 0x40000,
			OverlappedWindow = 0xCF0000,
			OverlappedWindowAlias = 0xCF0000,
			PopupWindow = unchecked((int)0x80880000),
			ChildAlias = 0x40000000
		}
		#endregion //WindowStyle2 Enum

		#region ExtendedWindowStyle Enum

		[FlagsAttribute]
		internal enum ExtendedWindowStyle
		{
			DlgModalFrame = 0x1,
			NoParentNotify = 0x4,
			TopMost = 0x8,
			AcceptFiles = 0x10,
			Transparent = 0x20,
			MdiChild = 0x40,
			ToolWindow = 0x80,
			WindowEdge = 0x100,
			ClientEdge = 0x200,
			ContextHelp = 0x400,
			Right = 0x1000,
			Empty = 0x0,
			NoInheritLayout = 0x2000,
			EmptyAlias = 0x0,
			LayoutRtl = 0x4000,
			EmptyAliasTwo = 0x0,
			ControlParent = 0x10000,
			StaticEdge = 0x20000,
			AppWindow = 0x40000,
			OverlappedWindowFlags = 0x300,
			PaletteWindow = 0x188,
			Layered = 0x80000,
			NoRedirectionBitmap = 0x100000,
			LayoutRtlAlias = 0x400000,
			Composited = 0x2000000,
			NoActivate = 0x8000000
		}
		#endregion //ExtendedWindowStyle Enum

		#region WindowLongIndex Enum
		internal enum WindowLongIndex
		{
			GwlpWndProc = (-4),
			GwlpHInstance = (-6),
			GwlpHWndParent = (-8),
			GwlStyle = (-16),
			GwlExStyle = (-20),
			GwlpUserData = (-21),
			GwlId = (-12)
		}
		#endregion //WindowLongIndex Enum

		#region WindowPosFlags Enum
		/// <summary>
		/// SwpDrawFrame shares 32 with SwpFrameChanged and SwpNoOwnerZOrderAlias shares 512 with
		/// SwpNoOwnerZOrder; the WindowPosChanging case tests the flags with a bitwise AND against
		/// SwpNoSize.
		/// </summary>
		[FlagsAttribute]
		internal enum WindowPosFlags
		{
			SwpNoSize = 1,
			SwpNoMove = 2,
			SwpNoZOrder = 4,
			SwpNoRedraw = 8,
			SwpNoActivate = 16,
			SwpFrameChanged = 32,
			SwpShowWindow = 64,
			SwpHideWindow = 128,
			SwpNoCopyBits = 256,
			SwpNoOwnerZOrder = 512,
			SwpNoSendChanging = 1024,
			SwpDrawFrame = 32,
			SwpNoOwnerZOrderAlias = 512,
			SwpDeferErase = 8192,
			SwpAsyncWindowPos = 16384
		}
		#endregion //WindowPosFlags Enum

		#region HookType Enum
		internal enum HookType
		{
			MsgFilter = (-1),
			MsgFilterAlias = (-1),
			JournalRecord = 0,
			JournalPlayback = 1,
			Keyboard = 2,
			GetMessage = 3,
			CallWndProc = 4,
			Cbt = 5,
			SysMsgFilter = 6,
			Mouse = 7,
			Hardware = 8,
			Debug = 9,
			Shell = 10,
			ForegroundIdle = 11,
			CallWndProcRet = 12,
			KeyboardLowLevel = 13,
			MouseLowLevel = 14,
			MouseLowLevelAlias = 14,
			CallWndProcRetAlias = 12,
			ForegroundIdleAlias = 11
		}
		#endregion //HookType Enum

		#endregion //Enumerations

		#region Delegates

		/// <summary>
		/// Any instance passed to SetWindowsHookEx must stay referenced from managed code until
		/// UnhookWindowsHookEx, because the native side keeps only a function pointer and a
		/// collected delegate cannot be called.
		/// </summary>
		internal delegate int HookProcedure( int ncode, IntPtr wParam, IntPtr lParam );

		#endregion //Delegates

		#region Structures

		#region NativeRect Structure
		/// <summary>
		/// Fields follow the order of a Win32 RECT so the struct can be passed by ref to
		/// GetWindowRect, AdjustWindowRectEx and GetRgnBox.
		/// </summary>
		internal struct NativeRect
		{
			internal int Left;
			internal int Top;
			internal int Right;
			internal int Bottom;

			internal Rectangle ToRectangle()
			{
				return Rectangle.FromLTRB( this.Left, this.Top, this.Right, this.Bottom );
			}

			internal static NativeRect CreateFromLTRB( int left, int top, int right, int bottom )
			{
				NativeRect	result = new NativeRect( );
				result.Left = left;
				result.Top = top;
				result.Right = right;
				result.Bottom = bottom;

				return result;
			}

			/// <summary>
			/// Turns a size into right and bottom edges: x 10, y 20, width 30, height 40 give Right
			/// 40 and Bottom 60.
			/// </summary>
			internal static NativeRect CreateFromLocationSize( int x, int y, int width, int height )
			{
				NativeRect	result = new NativeRect( );
				result.Left = x;
				result.Top = y;
				result.Right = x + width;
				result.Bottom = y + height;

				return result;
			}
		}

		#endregion //NativeRect Structure

		#region NativeHookData Struct
		internal struct NativeHookData
		{
			internal IntPtr Target;
			internal IntPtr Source;
			internal int Code;
			internal IntPtr Extra;
		}
		#endregion //NativeHookData Struct

		#region NativePoint Struct
		internal struct NativePoint
		{
			internal int X;
			internal int Y;
		}
		#endregion //NativePoint Struct

		#region WindowPosition Struct

		/// <summary>
		/// Field order mirrors the WINDOWPOS structure that lParam points to during
		/// WindowPosChanging, so GetLParam and StructureToPtr map it field by field.
		/// </summary>
		internal struct WindowPosition
		{
			internal IntPtr HwndHandle;
			internal IntPtr HwndInsertAfter;
			internal int X;
			internal int Y;
			internal int Width;
			internal int Height;
			internal uint Flags;
		}
		#endregion //WindowPosition Struct

		#region NcCalcSizeParams Struct

		/// <summary>
		/// Mirrors NCCALCSIZE_PARAMS, three rectangles followed by the window position pointer;
		/// ProposedRect is the first rectangle, the one the NcCalcSize case shrinks.
		/// </summary>
		internal struct NcCalcSizeParams
		{
			internal NativeRect ProposedRect;
			internal NativeRect PreviousRect;
			internal NativeRect ValidRect;
			internal IntPtr WindowPos;
		}
		#endregion //NcCalcSizeParams Struct

		#endregion //Structures
	}

	#endregion //Native Window Wrappers
}
