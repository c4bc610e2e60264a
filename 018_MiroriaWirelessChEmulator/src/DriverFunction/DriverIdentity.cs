/*
 * Holds identity data for the driver and the instrument. The two version strings are returned as
 * stored, while each other public property throws FeatureAbsentException carrying its own name.
 */
using System;
using Miroria.WirelessChEmulator.Framework;
using Miroria.WirelessChEmulator;
using Miroria.WirelessChEmulator.RealTime;
using Miroria.WirelessChEmulator.Errors;


namespace Miroria.WirelessChEmulator.DriverFunction
{
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class DriverIdentity : _DriverIdentity
    {
        /// <summary>
        /// DriverVersion and InstrumentSWVersion return these strings unchanged. The constructor
        /// sets nothing, so both stay null until assembly code assigns them.
        /// </summary>
        internal string _instrSWVersion;
        internal string _driverVersion;
        internal object UpPtr;								// unmanaged pointer this class wraps
        /// <summary>
        /// Month and year are kept as separate 16-bit fields, one pair for the expiration and one
        /// pair for the firmware release.
        /// </summary>
        internal Int16 _ASAExpirationMonth;                     //expiration stuff for the ASA
        internal Int16 _ASAExpirationYear;
        internal Int16 _FWReleaseMonth;
        internal Int16 _FWReleaseYear;

        internal Boolean _StoredIsASAValid;                     //stored values from the instrument
        internal Boolean _isASAExpired;
        internal string _StoredFirmwareReleaseDate;
        internal string _StoredASAExpirationDate;
        internal string _StoredModuleVersions;


        internal Boolean _OverrideASACheck;                     //if this is set to true, then
                                                                //no ASA checks will be done

        internal void NotImplemented(string s)
        { throw new FeatureAbsentException(s); }

        // Constructor
        internal DriverIdentity()
        {

        }

        public virtual string ASAExpiration
        {
            // Like every property here except the two version getters, this throws before its
            // return, so default(string) is never handed back.
            get { NotImplemented("ASAExpiration"); return default(string); }
        }

        public virtual string ASAPassword
        {
            get { NotImplemented("ASAPassword"); return default(string); }
        }

        public virtual string DriverVersion
        {
            get { return _driverVersion; }
        }

        public virtual string FWReleaseDate
        {
            get { NotImplemented("FWReleaseDate"); return default(string); }
        }

        public virtual string InstrumentSWVersion
        {
            get { return _instrSWVersion; }
        }

        public virtual bool IsASAValid
        {
            get { NotImplemented("IsASAValid"); return default(bool); }
        }

        public virtual string MACAddress
        {
            get { NotImplemented("MACAddress"); return default(string); }
        }

        public virtual string ModuleVersions
        {
            get { NotImplemented("ModuleVersions"); return default(string); }
        }

        public virtual string SWReleaseDate
        {
            get { NotImplemented("SWReleaseDate"); return default(string); }
        }
	}
}
