using System;
using System.Collections;
using System.ComponentModel;
using System.Runtime.InteropServices;
using Miroria.WirelessChEmulator.DriverFunction;
using Miroria.WirelessChEmulator.Errors;

namespace Miroria.WirelessChEmulator {
    [ClassInterface(ClassInterfaceType.None), EditorBrowsable(EditorBrowsableState.Never)]
    public partial class UnitList : ICollection, _UnitList { 
        internal void NotImplemented(String s)
        {
            throw new FeatureAbsentException(s);
        }

        /// <summary>
        /// Backing store for the collection; the constructor leaves it null, so it must be assigned
        /// before any member uses it.
        /// </summary>
        internal ArrayList List;
        internal object _upPtr = null;                      // user's pointer

        /// <summary>
        /// Internal, so COM and outside callers cannot create a list; only the driver builds one.
        /// </summary>
        internal UnitList() 
        { 
        }
    }
}
