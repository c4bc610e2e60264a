using System;
using System.Globalization;
using System.IO;
using System.Reflection;

namespace Miroria.WirelessChEmulator.DriverFunction
{
    // What the unit told about itself when it was connected (SR5500.Init5500).
    public partial class SR5500DriverIdentity
    {
        internal string _macAddress;
        internal string _storedASAPassword;

        internal SR5500DriverIdentity()
        {
            _instrSWVersion = "";
            _macAddress = "";
            _storedASAPassword = "";
            _StoredASAExpirationDate = "";
            _StoredFirmwareReleaseDate = "";
            _StoredModuleVersions = "";
        }

        /// <summary>
        /// Takes the unit's ASA password and its expiry ("Mon YYYY"): no password means no valid
        /// ASA; an expiry month before this one means it has expired.
        /// </summary>
        internal void SetASA(string password, string expiration)
        {
            DateTime expiry;
            _storedASAPassword = password.Trim();
            _StoredASAExpirationDate = expiration.Trim();
            _StoredIsASAValid = _storedASAPassword.Length > 0;
            _isASAExpired = false;
            if (!_StoredIsASAValid) return;
            if (!DateTime.TryParseExact(_StoredASAExpirationDate, "MMM yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, out expiry))
            {
                _isASAExpired = true;
                return;
            }
            _ASAExpirationMonth = (short)expiry.Month;
            _ASAExpirationYear = (short)expiry.Year;
            _isASAExpired = expiry.Year * 12 + expiry.Month < DateTime.Today.Year * 12 + DateTime.Today.Month;
        }

        public override string ASAExpiration { get { return _StoredASAExpirationDate; } }
        public override string ASAPassword { get { return _storedASAPassword; } }
        public override bool IsASAValid { get { return _StoredIsASAValid; } }
        public override string FWReleaseDate { get { return _StoredFirmwareReleaseDate; } }
        public override string ModuleVersions { get { return _StoredModuleVersions; } }
        public override string MACAddress { get { return _macAddress; } }

        /// <summary>The release date of this driver: the date of its assembly file.</summary>
        public override string SWReleaseDate
        {
            get { return File.GetLastWriteTime(Assembly.GetAssembly(GetType()).Location).ToString("MMM yyyy", CultureInfo.InvariantCulture); }
        }
    }
}
