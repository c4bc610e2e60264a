/*
 * Applies DEE commands to every unit of the owning Suite and summarizes their state. On each loop
 * pass, the Suite property casts the stored owner to count the units and fetch each Instrument.
 * Only units whose IsActiveInSuite flag is set take part. Enabling and disabling share SetEnabled,
 * which collects errors unit by unit, while the play-mode setter stops at the first exception.
 */
using System;
using System.Runtime.InteropServices;
using Miroria.WirelessChEmulator.Errors;

namespace Miroria.WirelessChEmulator {
    [ClassInterface(ClassInterfaceType.None)]
    public class DriverSuiteDEE : _DriverSuiteDEE {
        internal object _upPtr;

        internal void NotImplemented(String s)
        {
            throw new FeatureAbsentException(s);
        }

        internal DriverSuiteDEE(object upPtr)
        {
            _upPtr = upPtr;
        }

        internal Suite Suite
        {
            // Throws InvalidCastException when the owner passed to the constructor is not a Suite.
            get { return (Suite)_upPtr; }
        }

        /// <summary>
        /// Enables or disables the DEE of every connected active unit; a unit that fails leaves
        /// its exception in a MiroriaGroupException (GroupException(unit)), the others go on.
        /// </summary>
        internal void SetEnabled(bool value)
        {
            MiroriaGroupException group = null;
            for (int i = 0; i < Suite.NumUnits; i++)
            {
                Instrument unit = Suite[i];
                // Inactive or disconnected units are skipped, so their slots in the group
                // exception stay empty.
                if (!unit.IsActiveInSuite || !unit.Comm.IsConnected) continue;
                try
                {
                    unit.DEE.IsEnabled = value;
                }
                catch (Exception e)
                {
                    // The group is created on the first failure and sized to NumUnits so that
                    // group[i] matches the unit's position. For example, with three units where
                    // unit 1 fails, units 0 and 2 are still set, and the thrown group holds only
                    // slot 1.
                    if (group == null) group = new MiroriaGroupException("One or more units of the suite reported an error while " + (value ? "enabling" : "disabling") + " the DEE.", Suite.NumUnits);
                    group[i] = e;
                }
            }
            if (group != null) throw group;
        }

        public virtual void SetSuiteDEEPlayMode(DEEPlayModeType playMode)
        {
            for (int i = 0; i < Suite.NumUnits; i++)
                if (Suite[i].IsActiveInSuite) Suite[i].DEE.DEEPlayMode = playMode;
        }

        /// <summary>The state the active units share, Mixed when they differ.</summary>
        public virtual SuiteDEEEnabledStateType SuiteDEEEnableState
        {
            get
            {
                int active = 0, enabled = 0;
                for (int i = 0; i < Suite.NumUnits; i++)
                {
                    if (!Suite[i].IsActiveInSuite) continue;
                    active++;
                    if (Suite[i].DEE.IsEnabled) enabled++;
                }
                // Example: three active units with two enabled give Mixed, while no active units
                // give Indeterminate.
                if (active == 0) return SuiteDEEEnabledStateType.Indeterminate;
                return enabled == active ? SuiteDEEEnabledStateType.AllEnabled : enabled == 0 ? SuiteDEEEnabledStateType.AllDisabled : SuiteDEEEnabledStateType.Mixed;
            }
        }

        /// <summary>The play mode the active units share, Mixed when they differ.</summary>
        public virtual SuiteDEEPlayModeType SuiteDEEPlayMode
        {
            get
            {
                int active = 0, once = 0;
                for (int i = 0; i < Suite.NumUnits; i++)
                {
                    if (!Suite[i].IsActiveInSuite) continue;
                    active++;
                    // Any mode other than PlayOnce counts as wrap-around, so once == 0 yields
                    // AllWrapAround.
                    if (Suite[i].DEE.DEEPlayMode == DEEPlayModeType.PlayOnce) once++;
                }
                if (active == 0) return SuiteDEEPlayModeType.Indeterminate;
                return once == active ? SuiteDEEPlayModeType.AllPlayOnce : once == 0 ? SuiteDEEPlayModeType.AllWrapAround : SuiteDEEPlayModeType.Mixed;
            }
        }

        public virtual void SuiteDisableDEE()
        {
            SetEnabled(false);
        }

        public virtual void SuiteEnableDEE()
        {
            SetEnabled(true);
        }
	}
}
