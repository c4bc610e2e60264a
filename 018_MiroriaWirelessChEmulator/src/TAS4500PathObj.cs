/*
 * Single path of a TAS4500 channel; it exposes its parent as a TAS4500ChannelObj, which is null if
 * the stored parent is of another type, and returns its own path range checker.
 */
namespace Miroria.WirelessChEmulator
{
    using System.Runtime.InteropServices;
    using Miroria.WirelessChEmulator.Framework;

    [ClassInterface(ClassInterfaceType.None)]
    public class TAS4500PathObj : PathObj, _TAS4500PathObj
    {
		internal override object UpPtr
        {
            get
            {
                return (_upPtr as TAS4500ChannelObj);
            }
        }

		public override DriverRangeChecker RangeChecker
        {
            get
            {
                return _pathrangechecker;
            }
        }
    }
}
