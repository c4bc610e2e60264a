/*
 * Tracks the emulation state of the SR5500 that owns it, guarding every read and write with a
 * mutex so the state can be set on one thread and read on another. While the unit is not
 * connected, the stored state is ignored and EmulationNotInstalled is reported.
 */
using System.Threading;
using System.Windows.Forms;
using System.Runtime.InteropServices;       

namespace Miroria.WirelessChEmulator{
	[ClassInterface(ClassInterfaceType.None)]
public partial class SR5500DriverEmulation: DriverEmulation, _SR5500DriverEmulation
{
        private EmulationStateType _emulationState;
		private System.Threading.Mutex _emulationStateMutex;

		public override EmulationStateType EmulationState 
        {
            get 
            {
                SR5500 ch = null;
                ch = _upPtr as SR5500;

				if (!ch.Comm.IsConnected)
				{
					return EmulationStateType.EmulationNotInstalled;
				}
				else
				{
                EmulationStateType listlocal;
               
				try
                {
                    _emulationStateMutex.WaitOne();

                    listlocal = _emulationState;
                }
                finally
                { 
                    _emulationStateMutex.ReleaseMutex();
                }
		
				return listlocal;
				}
		}
		}
		
		internal SR5500DriverEmulation(object chEmulator) {

		_upPtr = chEmulator;
		// Starts as Indeterminate until SetEmulationState stores another value.
		_emulationState = EmulationStateType.Indeterminate;
        _emulationStateMutex = new System.Threading.Mutex();
		}
		
		internal void SetEmulationState(EmulationStateType emulState) {
				try
                {
    				_emulationStateMutex.WaitOne();
	    			_emulationState = emulState;
                }
                finally
                {
                    _emulationStateMutex.ReleaseMutex();
                }
    	}
	}
}
