/*
 * Reads a license key, unpacks the base64 binary record inside it into fields and flags, and
 * decides whether the license currently holds. The decision uses date windows, grace periods and
 * an optional machine fingerprint. RegistryLicenseProvider keeps one LicenseInfo for the process,
 * obtained through LicenseResolver, and its FormatValue reads key text from the default value of a
 * subkey under HKEY_CLASSES_ROOT\Licenses. ParseLicense decodes the fields. On a full check it
 * compares the stored fingerprint with one MachineFingerprint builds from WMI queries, then
 * EvaluateLicense applies the dates; StateFlags track present fields and evaluation progress,
 * while RuntimeFlags hold the error outcome, zero after a passing evaluation.
 */
namespace SysaVo.ChartFX.Base {
    using System;
    using System.IO;
    using System.Text;
    using System.ComponentModel;
    using System.Globalization;
    using System.Management;
    using System.Security;
    using Microsoft.Win32;

    internal sealed class LicenseInfo : License, ILicense {
        private Type _type;
        internal string LicenseText;
        internal Capabilities StateFlags;
        internal Capabilities RuntimeFlags;
        private DateTime _startDate;
        internal int IssueCode;
        internal int ValidityDays;
        internal int GraceDays;
        internal char TypeCode;
        internal string ActiveKey;
        internal Placement Mode;
        internal string BaseKey;
        internal string TrialKey;
        internal string ProductName;
        internal string ExtraInfo;
        internal string UserName;
        /// <summary>
        /// Caller-supplied licError bits are merged into RuntimeFlags first; a successful parse
        /// resets RuntimeFlags to zero, so these bits survive only when parsing stops early.
        /// </summary>
        public LicenseInfo(Type type, string sLic, bool bFullCheck, Capabilities licError) : this(type) {
            LicenseText = sLic;
            if (licError != 0) RuntimeFlags |= licError;
            ParseLicense(bFullCheck);
        }

        /// <summary>
        /// Defaults used when no key parses are a 30-day validity, type code 'T' and Mode Both;
        /// RuntimeFlags starts as Unchecked, so it is nonzero until a parse succeeds.
        /// </summary>
        public LicenseInfo(Type type) {
            _type = type;
            RuntimeFlags = Capabilities.Unchecked;
            ValidityDays = 30;
            TypeCode = 'T';
            Mode = Placement.Both;
        }

        /// <summary>
        /// Skips a header up to the first empty line, then parses everything after it as the
        /// license text; if the stream ends, or ReadLine throws, before an empty line appears,
        /// nothing is loaded.
        /// </summary>
        public void LoadFromStream(Stream stream) {
            StreamReader sr = new StreamReader(stream);
            string line;
            bool licOk = true;
            do { 
                try { 
                    line = sr.ReadLine();
                }
                catch {
                    line = null;
                }
            } while (line != null && line.Length != 0);
            if (line != null)
                licOk = false;
            if (!licOk)
                LoadFromString(sr.ReadToEnd());
            sr.Close();
        }

        public void LoadFromString(string s) {
            LicenseText = s;
            ParseLicense(false);
        }

        public override string LicenseKey { get { return LicenseText; } }

        public override void Dispose() {
        }

        public void ParseLicense(bool bFullCheck) {
            string sWebSig = null;

            // Every early return below leaves Unchecked in StateFlags and Pending in RuntimeFlags,
            // marking the license as not evaluated.
            StateFlags |= Capabilities.Unchecked;
            RuntimeFlags |= Capabilities.Pending;

            if (LicenseText == null)
                return;
                
            string sKey;
            bool bOldVersion;
            Capabilities licErr = 0;

            // A null result means the text was rejected; otherwise sKey receives the base64
            // payload, and bOldVersion, when set, later forces a 60-day window.
            string licenseKeyPart1 = LicenseResolver.ValidateLicenseKey(_type, LicenseText, out sKey, out bOldVersion, ref licErr);

            if (licenseKeyPart1 == null) 
                return;

            byte[] abLic;
            try {
                abLic = Convert.FromBase64String(sKey);
            }
            catch {
                return;
            }

            MemoryStream ms = new MemoryStream(abLic, false);
            BinaryReader br = new BinaryReader(ms);

            // The record's leading Int32 is read only to advance the reader.
            br.ReadInt32();

            // The second Int32 is a bit set naming which optional fields follow; each block below
            // reads its field only when its bit is set, in this fixed order, and fields that are
            // not kept are still read so the position stays aligned for the next one.
            StateFlags |= (Capabilities)br.ReadInt32();

            if ((StateFlags & Capabilities.Date) != 0) 
                _startDate = DateTime.FromOADate(br.ReadDouble());
            if ((StateFlags & Capabilities.IssueCode) != 0) 
                IssueCode = br.ReadInt32();
            // Without the Validity bit, ValidityDays becomes 0, which makes ILicense.Trial false.
            if ((StateFlags & Capabilities.Validity) != 0) 
                ValidityDays = br.ReadInt32();
            else
                ValidityDays = 0;
            if ((StateFlags & Capabilities.ObsoleteDate) != 0) 
                br.ReadInt32();
            if ((StateFlags & Capabilities.Product) != 0) 
                ProductName = br.ReadString();
            if ((StateFlags & Capabilities.Division) != 0) 
                br.ReadString();
            if ((StateFlags & Capabilities.Extra) != 0) 
                ExtraInfo = br.ReadString();
            if ((StateFlags & Capabilities.ExperimentalDate) != 0) 
                br.ReadInt32();
            if ((StateFlags & Capabilities.TypeCode) != 0) {
                string s = br.ReadString();
                TypeCode = s[0];
            }
            if ((StateFlags & Capabilities.Grace) != 0) 
                GraceDays = br.ReadInt32();
            else
                GraceDays = 0;
            if ((StateFlags & Capabilities.Obsolete3) != 0) {
                br.ReadString();
                br.ReadInt32();
            }
            if ((StateFlags & Capabilities.Obsolete2) != 0) 
                br.ReadString();
            if ((StateFlags & Capabilities.User) != 0) 
                 UserName = br.ReadString();
            if ((StateFlags & Capabilities.Signature) != 0) 
                 sWebSig = br.ReadString();
            if ((StateFlags & Capabilities.Obsolete1) != 0) 
                br.ReadString();
            // Without the Mode bit, Mode drops to None, so EvaluateLicense later clears Temporary
            // whatever the grace state.
            if ((StateFlags & Capabilities.Mode) != 0) 
                Mode = (Placement)br.ReadInt32();
            else
                 Mode = Placement.None;
            if ((StateFlags & Capabilities.BaseKey) != 0) 
                BaseKey = br.ReadString();
            if ((StateFlags & Capabilities.TrialKey) != 0) 
                TrialKey = br.ReadString();
            // Forcing Date and Validity makes EvaluateLicense check a 60-day window even if the
            // record carried neither bit; with no Date field, _startDate stays DateTime.MinValue
            // and that window has long passed.
            if (bOldVersion) {
                ValidityDays = 60;
                StateFlags |= Capabilities.Date | Capabilities.Validity;
            }
            // Parsing succeeded: errors are cleared, and Pending in StateFlags arms
            // EvaluateLicense, which returns at once without it.
            RuntimeFlags = 0;
            StateFlags |= Capabilities.Temporary | Capabilities.Pending;
            br.Close();              
            ms.Close();

            // The fingerprint comparison runs once per process because _bWebCheckDone is static,
            // so later full checks on any instance skip it; on mismatch, Signature joins
            // RuntimeFlags and evaluation is skipped, leaving Pending set in StateFlags.
            if (bFullCheck && sWebSig != null && !_bWebCheckDone) {
                if (!MachineFingerprint.MatchesFingerprint(sWebSig, ref RuntimeFlags)) { 
                    RuntimeFlags |= Capabilities.Signature;
                    return;
                }
                _bWebCheckDone = true;
            }
            EvaluateLicense();
        }
        private static bool _bWebCheckDone = false;

        /// <summary>
        /// Evaluation consumes the Pending bit and restores it only when the date check passes, so
        /// after a failure another call does nothing until ParseLicense runs again.
        /// </summary>
        public void EvaluateLicense() {
            if ((StateFlags & Capabilities.Pending) == 0)
                return;

            StateFlags &= ~Capabilities.Pending;

            bool bGraceExpired = GraceExpired;

            if ((StateFlags & Capabilities.BaseKey) != 0) 
                ActiveKey = BaseKey;
            // Once grace has expired, the trial key replaces the base key, even when no TrialKey
            // was read and it is null.
            if (bGraceExpired)
                ActiveKey = TrialKey;       

            // Temporary survives only when Mode allows the current phase: the Grace bit after
            // grace has expired, the Regular bit before.
            if (bGraceExpired) {
                if ((Mode & Placement.Grace) == 0)
                    StateFlags &= ~Capabilities.Temporary;
            }
            else {
                if ((Mode & Placement.Regular) == 0)
                    StateFlags &= ~Capabilities.Temporary;
            }
            // The window is checked only when the record carried both a start date and a validity
            // length; a failure sets RuntimeFlags to Date alone.
            if ((StateFlags & (Capabilities.Date | Capabilities.Validity))  == (Capabilities.Date | Capabilities.Validity) &&
                (!IsWithinValidity(ValidityDays))) {
                    RuntimeFlags = Capabilities.Date;
                    return;
            }
            StateFlags |= Capabilities.Pending;
            RuntimeFlags = 0;
        }
        /// <summary>
        /// Inclusive window in local time from _startDate to _startDate plus nDaysEval days; for
        /// example, 30 days from a start at midnight gives true until midnight 30 days later, and
        /// false before the start.
        /// </summary>
        public bool IsWithinValidity(int nDaysEval) {
            DateTime today = DateTime.Now;
            return today >= _startDate && today <= _startDate.AddDays(nDaysEval);
        }

        public bool GraceExpired {
            get {
                // GraceDays 0 means there is no grace period, so grace never expires; otherwise it
                // expires once now falls outside GraceDays days from the start date.
                if (GraceDays == 0) 
                    return false;
                return !IsWithinValidity(GraceDays);
            }
        }

        string ILicense.Extra {
            get {
                return ExtraInfo;
            }
        }
        /// <summary>
        /// Any nonzero validity length counts as a trial, including the 30-day constructor default
        /// and the forced 60 days.
        /// </summary>
        bool ILicense.Trial{
            get {
                return ValidityDays != 0;
            }
        }
        bool ILicense.Expired {
            get {
                return !IsWithinValidity(ValidityDays);
            }
        }
    }
     public sealed class RegistryLicenseProvider : LicenseProvider, IValueFormatter {
        private static LicenseInfo _l2;
        public override License GetLicense(LicenseContext context, Type type, object instance, bool allowExceptions) {
            // && binds tighter than ||, so the resolver runs when nothing is cached, or when the
            // cached license has the Version bit during design-time use; otherwise, at design
            // time, the cached key is saved into the context. The static _l2 is one license shared
            // by all types and instances.
            if (_l2 == null || (_l2.StateFlags & Capabilities.Version) != 0 && context.UsageMode == LicenseUsageMode.Designtime) {
                _l2 = LicenseResolver.GetLicense(context, type, instance, allowExceptions, this);
            }
            else if (context != null && context.UsageMode == LicenseUsageMode.Designtime) {
                context.SetSavedLicenseKey(type, _l2.LicenseKey);
            }
            return _l2;
        }

        /// <summary>
        /// The subkey name comes from the License.txt resource of type, with PostfixDir appended as
        /// a further level when given. Failures return null and set errorType: SecurityException
        /// gives NoAccess, another open error OsVersion|NotFound, a missing key NotFound, an absent
        /// default value OsVersion|NoAccess, and a failed read all three.
        /// </summary>
        string IValueFormatter.FormatValue(Type type, string PostfixDir, ref Capabilities errorType) {
            string sLicName = LicenseResolver.GetResourceString(type, "License.txt");
            string sRegKey = @"Licenses\" + sLicName;
            RegistryKey rk = null;
            if (PostfixDir != null)
                sRegKey += @"\" + PostfixDir;
            try { 
                rk = Registry.ClassesRoot.OpenSubKey(sRegKey);
            }
            catch (Exception ex) {
                if (ex is SecurityException) 
                    errorType = Capabilities.NoAccess;
                else
                    errorType = Capabilities.OsVersion | Capabilities.NotFound;
                return null;
            }
            if (rk == null) {
                errorType = Capabilities.NotFound;
                return null;
            }
            try {
                string licenseKey = (string)rk.GetValue(null);
                rk.Close();
                if (licenseKey == null) 
                    errorType = Capabilities.OsVersion | Capabilities.NoAccess;
                return licenseKey;
            }
            catch { 
                errorType = Capabilities.OsVersion | Capabilities.NoAccess | Capabilities.NotFound;
                return null;
            }
        }
    }

    internal struct MachineFingerprint {
        /// <summary>
        /// Carries state between QueryDevice and its callback: the current object, a flag to skip
        /// it, and a value the callback hands back.
        /// </summary>
        private class WmiQueryArgs : EventArgs {
            internal ManagementObject CurrentObject;
            internal bool SkipItem;
            internal object Result;
        }
        private enum QueryOptions {
            None = 0,
            FirstOnly = 1,
            Trim = 2,
        }
        private delegate void QueryCallback(WmiQueryArgs e);

        /// <summary>
        /// If reading, casting or trimming throws (Trim on a null value does), only the '?' is
        /// written, so each requested property still yields exactly one segment.
        /// </summary>
        private static void AppendPart(ManagementObject mo, string sPart1, StringBuilder sb, QueryOptions eFlags) {
            try { 
                string s = (string)mo[sPart1];
                if ((eFlags & QueryOptions.Trim) != 0)
                    s = s.Trim();
                sb.Append(s);
            }
            catch {
            }
            sb.Append('?');
        }

        private static object QueryDevice(string sWhere, string sPart1, string sPart2, StringBuilder sb, QueryOptions eDevice, QueryCallback eh) {
            ManagementObjectSearcher mo1 = new ManagementObjectSearcher(@"root\cimv2", sWhere);
            WmiQueryArgs e = null;
            if (eh != null)
                e = new WmiQueryArgs();
            // Without FirstOnly the loop stops after the first object not skipped; with it, every
            // matching object is appended, and the extra '?' afterwards leaves an empty segment
            // that MatchesFingerprint uses to find where the adapter list ends.
            foreach (ManagementObject mo in mo1.Get()) {
                if (eh != null) {
                    e.CurrentObject = mo;
                    eh(e);
                    if (e.SkipItem)
                        continue;
                }
                AppendPart(mo, sPart1, sb, eDevice);
                if (sPart2 != null)
                    AppendPart(mo, sPart2, sb, eDevice);
                if ((eDevice & QueryOptions.FirstOnly) == 0)
                    break;
            }
            if ((eDevice & QueryOptions.FirstOnly) != 0)
                sb.Append('?');
            mo1.Dispose();
            // Returns the value the callback last stored, or null when no callback was given.
            return eh == null ? null : e.Result;
        }

        private static void QueryNics(WmiQueryArgs e) {
            string sMan, sMac;
            try {
                sMan = (string)e.CurrentObject["Manufacturer"];
                sMac = (string)e.CurrentObject["MACAddress"];
            }
            catch {
                e.SkipItem = true;
                return;
            }
            // Adapters lacking a manufacturer or a MAC address are left out of the fingerprint.
            e.SkipItem = sMan == null || sMan.Length == 0 || sMac == null || sMac.Length == 0;
        }

        private static void QueryWindows(WmiQueryArgs e) {
            try { 
                e.Result = (string)e.CurrentObject["WindowsDirectory"];
            }
            catch {
            }
        }

        /// <summary>
        /// Segments, in order, are adapter MAC addresses, the empty separator, computer
        /// manufacturer and model (trimmed), OS serial number and install date, and the volume
        /// serial of the disk named by the first two characters of the Windows directory. Any
        /// exception returns null, which MatchesFingerprint treats as a match.
        /// </summary>
        internal static string GetMachineFingerprint() {
            StringBuilder sb;
            string sWinPath = null;
            sb = new StringBuilder();
            try {
                QueryDevice("select MACAddress,Manufacturer from win32_networkadapter where Manufacturer<>'Microsoft'",
                             "MACAddress", null, sb, QueryOptions.FirstOnly, new QueryCallback(QueryNics));
                QueryDevice("select Manufacturer,Model from win32_computersystem",
                             "Manufacturer", "Model", sb, QueryOptions.Trim, null);
                sWinPath = (string)QueryDevice("select WindowsDirectory,SerialNumber,InstallDate from win32_operatingsystem",
                             "SerialNumber", "InstallDate", sb, QueryOptions.None, new QueryCallback(QueryWindows));
                if (sWinPath != null)
                QueryDevice(String.Format(CultureInfo.CurrentCulture,
                             "select VolumeSerialNumber from win32_logicaldisk where DriveType=3 and Name='{0}{1}'", sWinPath[0], sWinPath[1]),
                             "VolumeSerialNumber", null, sb, QueryOptions.None, null);
            }
            catch {
                return null;
            }
            return sb.ToString();
        }

        /// <summary>
        /// Accepts when no fingerprint could be built or the texts are equal; otherwise any shared
        /// adapter entry before the separators is enough, and failing that the segments after them
        /// are compared pairwise.
        /// </summary>
        internal static bool MatchesFingerprint(string s1, ref Capabilities Lic) {
            string s2 = GetMachineFingerprint();
            if (s2 == null || s2 == s1)
                return true;
            string[] sNicks1 = s1.Split((char)'?');
            string[] sNicks2 = s2.Split((char)'?');
            // The piece after the final '?' is ignored, since each segment is followed by one.
            int nCountNick1 = sNicks1.Length - 1;
            int nCountNick2 = sNicks2.Length - 1;

            int i, j;
            int iDev1 = 0;
            int iDev2 = 0;
            // iDev stays 0 when no empty segment exists, so no adapters are compared and pairing
            // starts at index 1.
            for (i = 0; i < nCountNick1; i++) {
                if (sNicks1[i] == "") {
                    iDev1 = i; 
                    break;
                }
            }
            for (i = 0; i < nCountNick2; i++) {
                if (sNicks2[i] == "") {
                    iDev2 = i; 
                    break;
                }
            }
            for (i = 0; i < iDev1; i++) {
                string s = sNicks1[i];
                for (j = 0; j < iDev2; j++) {
                    if (s == sNicks2[j])
                        return true;
                }
            }
            // Example: stored "A?B??M?X?" and current "C??M?Y?" put the separators at 2 and 1,
            // share no adapter, and M matches M; X then differs from Y at position 2, so Lic gains
            // 2 << 20 and the check fails. Surplus trailing segments on either side are not
            // compared.
            int lc = 1;
            i = iDev1 + 1; j = iDev2 + 1;
            while (i < nCountNick1 && j < nCountNick2) {
                if (sNicks1[i] != sNicks2[j]) {
                    Lic |= (Capabilities)(lc << 20);
                    return false;
                }
                i++; j++;
                lc++;
            }
            return true;
        }
    }
}
