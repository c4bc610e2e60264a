namespace Infragistics.Win {
	using System;
	using System.Windows.Forms;

    internal partial class KeyboardHook {
        // Installs the hook on this thread once; later calls find it installed.
        private void HookKeyboard( ) {
            if ( this.isHooked )
                return;
            this.hookHandle = SetWindowsHookEx( KeyboardHookType, this.hookProc, 0, AppDomain.GetCurrentThreadId( ) );
            this.isHooked = this.hookHandle != IntPtr.Zero;
        }

        private void UnHookKeyboard( ) {
            if ( !this.isHooked )
                return;
            UnhookWindowsHookEx( this.hookHandle );
            this.hookHandle = IntPtr.Zero;
            this.isHooked = false;
        }

        // Passes each key message, with the shift and control state, to the KeyHook handlers.
        // Bit 31 of lParam is set when the key goes up.
        private int HandleKeyboardHook( int hookCode, IntPtr wParam, IntPtr lParam ) {
            if ( hookCode == HookActionCode && eventHooked != null ) {
                Keys keyData = (Keys)wParam.ToInt32( );
                if ( GetKeyState( VkShift ) < 0 )
                    keyData |= Keys.Shift;
                if ( GetKeyState( VkControl ) < 0 )
                    keyData |= Keys.Control;
                KeyHookEventType eventType = ( lParam.ToInt64( ) & 0x80000000 ) != 0 ? KeyHookEventType.Collapsed : KeyHookEventType.Expanded;
                eventHooked( this, new KeyHookEventArgs( hookCode, keyData, eventType ) );
            }
            return CallNextHookEx( this.hookHandle, hookCode, wParam, lParam );
        }
    }
}
