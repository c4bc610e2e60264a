using System;

namespace Infragistics.Win.UltraWinDock.Menus
{
	internal partial class MenuWindowHookManager
	{
		/// <summary>A hooked menu window was destroyed: the manager forgets it.</summary>
		private void OnDestroyWindow( object sender, EventArgs e )
		{
			if ( null != sender && this.Menus.Contains( sender ) )
				this.Menus.Remove( sender );
		}
	}

	internal partial class NativeMethods
	{
		/// <summary>The window's style, keeping only the bits of the mask, with the extra bits added.</summary>
		internal static WindowStyle2 GetWindowStyle( IntPtr hWnd, WindowStyle2 add, WindowStyle2 mask )
		{
			return ( (WindowStyle2)GetWindowLong( hWnd, WindowLongIndex.GwlStyle ) & mask ) | add;
		}

		/// <summary>The window's extended style, keeping only the bits of the mask, with the extra bits added.</summary>
		internal static ExtendedWindowStyle GetExtendedWindowStyle( IntPtr hWnd, ExtendedWindowStyle add, ExtendedWindowStyle mask )
		{
			return ( (ExtendedWindowStyle)GetWindowLong( hWnd, WindowLongIndex.GwlExStyle ) & mask ) | add;
		}
	}
}
