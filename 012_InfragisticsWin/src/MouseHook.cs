using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Runtime.InteropServices;
using System.Security;
using System.Security.Permissions;
using System.Windows.Forms;

namespace Infragistics.Win
{
	#region MouseHookManager

	/// <summary>
	/// Class responsible for calling the mouse hook functions and events
	/// </summary>
	[ComVisible(false), SuppressUnmanagedCodeSecurity]
	internal class MouseHookManager
	{
		#region Constants

		internal const int WmMouseMove       = 0x0200;
		internal const int WmLButtonDown     = 0x0201;
		internal const int WmLButtonUp       = 0x0202;
		internal const int WmLButtonDblClk   = 0x0203;
		internal const int WmRButtonDown     = 0x0204;
		internal const int WmRButtonUp       = 0x0205;
		internal const int WmRButtonDblClk   = 0x0206;
		internal const int WmMButtonDown     = 0x0207;
		internal const int WmMButtonUp       = 0x0208;
		internal const int WmMButtonDblClk   = 0x0209;
		internal const int WmNcMouseMove     = 0x00A0;
		internal const int WmNcLButtonDown   = 0x00A1;
		internal const int WmNcLButtonUp     = 0x00A2;
		internal const int WmNcLButtonDblClk = 0x00A3;
		internal const int WmNcRButtonDown   = 0x00A4;
		internal const int WmNcRButtonUp     = 0x00A5;
		internal const int WmNcRButtonDblClk = 0x00A6;
		internal const int WmNcMButtonDown   = 0x00A7;
		internal const int WmNcMButtonUp     = 0x00A8;
		internal const int WmNcMButtonDblClk = 0x00A9;
		internal const int WmMouseWheel      = 0x020A;
		internal const int WmNcXButtonDown   = 0x00AB;
		internal const int WmNcXButtonUp     = 0x00AC;
		internal const int WmNcXButtonDblClk = 0x00AD;
		internal const int WmXButtonDown     = 0x020B;
		internal const int WmXButtonUp       = 0x020C;
		internal const int WmXButtonDblClk   = 0x020D;

		internal const int WhMouse           = 7;
		internal const int WhJournalRecord   = 0;
		internal const int WhGetMessage      = 3;

		private const int HcAction           = 0;

		#endregion Constants

		#region Native Methods

		[DllImport("user32", ExactSpelling=true, CharSet=CharSet.Auto)]
		private static extern int CallNextHookEx( IntPtr hhook, int code, IntPtr wParam, IntPtr lParam );

		[DllImport("user32", ExactSpelling=true, CharSet=CharSet.Auto)]
		private static extern bool UnhookWindowsHookEx( IntPtr hhook );

		[DllImport("user32", CharSet=CharSet.Auto)]
		private static extern IntPtr SetWindowsHookEx( int hookType, HookCallback callback, int module, int threadId );

		[DllImport("user32", ExactSpelling=true, CharSet=CharSet.Auto)]
		private static extern IntPtr WindowFromPoint( Point point );

		#endregion Native Methods

		#region HookCallback

		private delegate int HookCallback( int nCode, IntPtr wParam, IntPtr lParam ); // [hook callback]

		[StructLayout( LayoutKind.Sequential )]
		private struct HookPoint
		{
			public int X;
			public int Y;

			public HookPoint( int x, int y )
			{
				this.X = x; this.Y = y;
			}

			public Point Point
			{
				get
				{
					return new Point( X, Y );
				}
			}

			public static HookPoint FromPoint( Point p )
			{
				return new HookPoint( p.X, p.Y );
			}
		}

		// Structure passed to the WH_MOUSE hook procedure
		//
		[ StructLayout( LayoutKind.Sequential ) ]
		private struct MouseHookStruct
		{
			public HookPoint	Position;
			public IntPtr Window;
			public int		HitTestCode;
			public IntPtr ExtraInfo;
		}

		#endregion // HookCallback

		#region CreateEvent

		internal static event MouseHookHandler MouseHook
		{
			add
			{
				// Subscriptions and hook installation share one lock so two threads cannot both
				// install the hook or lose a handler.
				lock ( typeof(MouseHookManager) )
				{
					if ( null == storedMouseHook )
						storedMouseHook = value;
					else
						storedMouseHook += value;

					if ( null == hook )
						hook = new MouseHookManager();

					// Called on every add; InstallHook returns early once a hook handle exists, so
					// repeated subscriptions install only one hook.
					hook.InstallHook();
				}
			}
			remove
			{
				lock ( typeof(MouseHookManager) )
				{
					if ( null != storedMouseHook )
						storedMouseHook -= value;

					// if no one is subscribed to the event, uninstall the hook
					// so the callback won't be called
					//
					if ( null == storedMouseHook && null != hook )
						hook.UninstallHook();
				}
			}
		}


		private static MouseHookHandler storedMouseHook = null;

		#endregion

		#region ClassifyMessage
		internal static MouseMessageType ClassifyMessage( int nMessage )
		{
			switch ( nMessage )
			{
				case WmNcLButtonDown:
				case WmNcRButtonDown:
				case WmNcMButtonDown:
				case WmLButtonDown:
				case WmRButtonDown:
				case WmMButtonDown:
					return MouseMessageType.MouseDown;

				case WmNcLButtonUp:
				case WmNcRButtonUp:
				case WmNcMButtonUp:
				case WmLButtonUp:
				case WmRButtonUp:
				case WmMButtonUp:
					return MouseMessageType.MouseUp;

				case WmNcMouseMove:
				case WmMouseMove:
					return MouseMessageType.MouseMove;

				case WmNcLButtonDblClk:
				case WmNcRButtonDblClk:
				case WmNcMButtonDblClk:
				case WmLButtonDblClk:
				case WmRButtonDblClk:
				case WmMButtonDblClk:
					return MouseMessageType.DoubleClick;

				default:
					// Unlisted messages, including wheel and X-button messages, are reported as
					// MouseDown rather than as a separate type.
					return MouseMessageType.MouseDown;
			}
		}
		#endregion ClassifyMessage

		#region Hook Installation

		/// <summary>
		/// define private constructor so users won't be able to create instances
		/// </summary>
		private MouseHookManager()
		{
			// The delegate is held in a field so it stays alive as long as the manager; native
			// code calls it, and a collected delegate would crash the callback.
			hookproc = new HookCallback( ProcessHook );
		}

		private void InstallHook()
		{
			// The hooked flag is set only when installation threw, so after one failure the hook
			// is never attempted again.
			if ( hooked || hookPtr != IntPtr.Zero )
				return;

			// do try/catch so we don't hose stuff if for some reason we
			// aren't permitted to set the hook
			//
			try
			{
				SecurityPermission sp = new SecurityPermission( SecurityPermissionFlag.UnmanagedCode );
				sp.Assert();

				// A thread hook with module 0 only sees mouse messages for the calling thread, so
				// subscribers hear only that thread's input.
				hookPtr = SetWindowsHookEx( WhMouse, hookproc, 0, AppDomain.GetCurrentThreadId() );

				SecurityPermission.RevertAssert();
			}
			catch
			{
				// Marking the failure here also makes UninstallHook a no-op, since there is no
				// valid handle to remove.
				this.hooked = true;
			}
		}

		private void UninstallHook()
		{
			// Nothing to remove when installation failed or no hook handle is held.
			if ( this.hooked || hookPtr == IntPtr.Zero )
				return;

			// do try/catch so we don't hose stuff if for some reason we
			// aren't permitted to uninstall the hook
			//
			try
			{
				SecurityPermission sp = new SecurityPermission( SecurityPermissionFlag.UnmanagedCode );
				sp.Assert();

				UnhookWindowsHookEx( hookPtr );
				// Clearing the handle lets a later subscription install the hook again.
				hookPtr = IntPtr.Zero;

				SecurityPermission.RevertAssert();
			}
			catch
			{
			}
		}

		private int ProcessHook( int nCode, IntPtr wParam, IntPtr lParam )
		{
			// if positive (0) then there is a message to process
			//
			if ( nCode >= 0 )
			{
				// obtain mouse state information from the lParam param and
				// use that to call the mousehook event
				//
				MouseHookStruct mhs = (MouseHookStruct)Marshal.PtrToStructure(lParam, typeof(MouseHookStruct));

				// wParam carries the mouse message id for this hook type, so it is narrowed to int
				// for classification.
				MouseHookEventArgs mode = new MouseHookEventArgs( nCode, wParam.ToInt32(), mhs.Position.Point, mhs.Window, mhs.HitTestCode );
				OnMouseHook( mode );

				// Check to see if the user requested to cancel the operation. If so then
				// return an arbitrary non-zero value to indicate an error. Check the Microsoft
				// SDK for specifics of each type of hook.
				//
				if ( mode.Cancel )
					return 1;
			}

			// otherwise, call the next hook
			//
			return CallNextHookEx( hookPtr, nCode, wParam, lParam );
		}

		#endregion

		#region OnMouseHook

		/// <summary>
		/// Method called when the hooked operation needs to be handled
		/// </summary>
		/// <param name="e"></param>
		private static void OnMouseHook( MouseHookEventArgs e )
		{
			if ( null != storedMouseHook )
				storedMouseHook( null, e );
		}

		#endregion OnMouseHook

		#region FindControlAtPoint

		/// <summary>
		/// Gets the control from the mouse position
		/// </summary>
		/// <param name="p">The mouse position</param>
		/// <returns>A System.Windows.Forms.Control object</returns>
		internal static Control FindControlAtPoint( Point p )
		{
			try
			{
				SecurityPermission sp = new SecurityPermission( SecurityPermissionFlag.UnmanagedCode );
				sp.Assert();
				// Control.FromHandle returns null when the window under the point is not a managed
				// control of this process.
				IntPtr hwnd = WindowFromPoint( p );
				return Control.FromHandle(hwnd);
			}
			catch
			{
				// Any failure, such as lacking the unmanaged-code permission, is reported as no
				// control found.
				return null;
			}
		}

		#endregion FindControlAtPoint

		#region Member Variables

		private bool hooked = false;

		private IntPtr hookPtr = IntPtr.Zero;

		private HookCallback hookproc = null;

		private static MouseHookManager hook = null;

		#endregion
	}
	#endregion MouseHookManager

	#region MouseHookEventArgs

	/// <summary>
	/// Event arguments for mouse hooked events
	/// </summary>
	internal sealed class MouseHookEventArgs : CancelEventArgs
	{
		#region Constructor

		/// <summary>
		///
		/// </summary>
		/// <param name="hookCode"></param>
		/// <param name="messageId"></param>
		/// <param name="point"></param>
		/// <param name="hwnd"></param>
		/// <param name="hitTestCode"></param>
		internal MouseHookEventArgs( int hookCode, int messageId, Point point, IntPtr hwnd, int hitTestCode)
			: base()
		{
			this.hookCode = hookCode;
			this.messageId = messageId;
			this.point = point;
			this.hwnd = hwnd;
			this.hitTestCode = hitTestCode;


			// Only left, right and middle messages map to a button; moves, the wheel and X-button
			// messages report None.
			switch ( messageId ) 
			{
				case MouseHookManager.WmLButtonDown:
				case MouseHookManager.WmNcLButtonDown:
				case MouseHookManager.WmLButtonUp:
				case MouseHookManager.WmNcLButtonUp:
				case MouseHookManager.WmLButtonDblClk:
				case MouseHookManager.WmNcLButtonDblClk:
					this.button = MouseButtons.Left;
					break;
					   
				case MouseHookManager.WmRButtonDown:
				case MouseHookManager.WmNcRButtonDown:
				case MouseHookManager.WmRButtonUp:
				case MouseHookManager.WmNcRButtonUp:
				case MouseHookManager.WmRButtonDblClk:
				case MouseHookManager.WmNcRButtonDblClk:
					this.button = MouseButtons.Right;
					break;

				case MouseHookManager.WmMButtonDown:
				case MouseHookManager.WmNcMButtonDown:
				case MouseHookManager.WmMButtonUp:
				case MouseHookManager.WmNcMButtonUp:
				case MouseHookManager.WmMButtonDblClk:
				case MouseHookManager.WmNcMButtonDblClk:
					this.button = MouseButtons.Middle;
					break;

				default:
					this.button = MouseButtons.None;
					break;
			}

		}
		#endregion // Constructor

		#region HookCode
		/// <summary>
		/// Gets the value that was passed by the system
		/// </summary>
		public int HookCode
		{
			get{ return this.hookCode; }
		}
		#endregion //HookCode

		#region MessageId
		/// <summary>
		/// Gets the message id
		/// </summary>
		public int MessageId
		{
			get{ return this.messageId; }
		}
		#endregion //MessageId

		#region Hwnd
		/// <summary>
		/// Gets the hwnd associated with the message
		/// </summary>
		public IntPtr Hwnd
		{
			get{ return this.hwnd; }
		}
		#endregion //Hwnd

		#region Point
		/// <summary>
		/// Gets the location of the mouse
		/// </summary>
		public Point Point
		{
			get{ return this.point; }
		}
		#endregion //Point

		#region HitTestCode
		/// <summary>
		/// Gets the hit test code
		/// </summary>
		public int HitTestCode
		{
			get{ return this.hitTestCode; }
		}
		#endregion //HitTestCode

		#region MessageType
		/// <summary>
		/// Gets the type of message
		/// </summary>
		public MouseMessageType MessageType
		{
			get
			{
				return MouseHookManager.ClassifyMessage( this.messageId );
			}
		}
		#endregion //MessageType

		#region Button
		/// <summary>
		/// Returns the button being pressed if any
		/// </summary>
		public MouseButtons Button
		{
			get{ return this.button; }
		}
		#endregion //Button

		#region Private Vars

		private int hookCode;
		private int messageId;
		private Point point;
		private IntPtr hwnd;
		private int hitTestCode;
		private MouseButtons button;

		#endregion
	}
	#endregion MouseHookEventArgs
}
