namespace Infragistics.Win {
	using System;
	using System.Windows.Forms;
	using System.Runtime.InteropServices;
	using System.Security.Permissions;
    using System.Security;

    [ComVisible(false)]
    [SuppressUnmanagedCodeSecurity]
    internal partial class KeyboardHook {


        // Keyboard hook constants
        internal const int KeyboardHookType = 2;
        /// <summary>
        /// Constants for the Win32 hook API; the hook procedure that uses them lives in another
        /// part of this partial class.
        /// </summary>
        internal const int HookActionCode = 0x0;
        internal const int MessageHookType = 3;
        internal const int Bit13Mask = 0x2000, Bit11Mask = 0x0800, Bit12Mask = 0x1000,
             Bit14Mask = 0x4000, Bit15Mask = 0x8000;
        internal const int WmKeyDown = 0x100;
        internal const int VkControl = 0x11, VkShift = 0x10;


		[DllImport("user32", ExactSpelling = true, CharSet = CharSet.Auto)]
        private static extern int CallNextHookEx(IntPtr hhook, int code, IntPtr wParam, IntPtr lParam);


		[DllImport("user32", ExactSpelling = true, CharSet = CharSet.Auto)]
        private static extern bool UnhookWindowsHookEx(IntPtr hhook);


        [DllImport("user32", CharSet = CharSet.Auto)]
        private static extern IntPtr SetWindowsHookEx(int idHook, HookProcedure pfnhook, int hInstance, int threadid);


        [DllImport("user32", CharSet = CharSet.Auto)]
        private static extern short GetKeyState(int keyCode);

        #region static

        // Event that is fired when the event is hooked
        internal static event KeyHookHandler KeyHook {
            // Every add calls HookKeyboard, so that method has to cope with being called while
            // already hooked.
            add {

                // Monitor the action and make sure that the assignment is atomic
                lock ( typeof( KeyboardHook ) ) {

                    // Update the event hooked event
                    eventHooked = ( KeyHookHandler )Delegate.Combine( eventHooked, value );

                    // Create the keyboard hook if it doesn't exist
                    if ( keyboardHook == null ) {
                        // A single shared instance serves every subscriber; it is created lazily
                        // and kept after unhooking.
                        keyboardHook = new KeyboardHook( );
                    }

                    // Start the hook
                    keyboardHook.HookKeyboard( );
                }
            }
            remove {

                // Monitor the action and make sure that the removal is atomic
                lock ( typeof( KeyboardHook ) ) {

                    // Update the event hooked event
                    if ( eventHooked != null ) {
                        // Removing the last handler leaves null, which triggers the unhook below.
                        eventHooked = ( KeyHookHandler )Delegate.Remove( eventHooked, value );
                    }

                    // If the event is null then the keyboardhook needs to be removed
                    if ( eventHooked == null && keyboardHook != null ) {
                        keyboardHook.UnHookKeyboard();
                    }
                }
            }
        }

        #endregion
    

        private bool isHooked = false;
        private IntPtr hookHandle = (IntPtr)0;
        /// <summary>
        /// Kept in a field so the delegate given to the native hook is not garbage collected while
        /// it is installed.
        /// </summary>
        private HookProcedure hookProc = null;


        private KeyboardHook( ) {

            // Store the keyboard hook procedure
            this.hookProc = new HookProcedure( HandleKeyboardHook );
        }


        // Handlers that are notified when a key is hooked
        private static KeyHookHandler eventHooked = null;
        /// <summary>
        /// Shared by all subscribers; access goes through the lock on typeof(KeyboardHook) in the
        /// event accessors.
        /// </summary>
        private static KeyboardHook keyboardHook = null;


        private delegate int HookProcedure( int hookCode, IntPtr wParam, IntPtr lParam );

    }
	
	
    /// <summary>
    /// Keyboard event data that also carries the raw hook code and the kind of hook event.
    /// </summary>
    internal class KeyHookEventArgs : KeyEventArgs {


        internal KeyHookEventArgs( int hookCode, Keys keyData
             , KeyHookEventType eventType
            )
             : base( keyData ) {
            this.eventType = eventType;
            this.hookCode = hookCode;
        }


        public KeyHookEventType EventType {
            get { return this.eventType; }
        }


        public int HookCode {
            get { return this.hookCode; }
        }


        private KeyHookEventType eventType;
        private int hookCode;
    }
}
