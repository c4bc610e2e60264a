/*
 * Declares the COM view of a channel collection with ICollection-style members. Count and
 * IsSynchronized are exposed as get_ methods rather than as properties.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Runtime.InteropServices;

namespace Miroria.WirelessChEmulator
{
    /// <summary>
    /// Collection of channels.
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    [Guid("3FA0AB9F-7E77-4c0d-B584-B7F0842763A1")]
    public interface _ChannelList
    {
        [DispId(1610743812)]
        void CopyTo(Array myArr, int index);

        /// <summary>
        /// DispId -4 is the COM new-enum id, which lets late-bound clients iterate the collection
        /// with For Each.
        /// </summary>
        [DispId(-4)]
        IEnumerator GetEnumerator();

        [DispId(1610743815)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool get_IsSynchronized();

        [DispId(1610743814)]
        object SyncRoot { get; }

        [DispId(1610743813)]
        int get_Count();
    }//_ChannelList
}//namespace Miroria.WirelessChEmulator
