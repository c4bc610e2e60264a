namespace WirelessChemulatorManager.IQScmd
{
    /// <summary>
    /// State command header constants. Bits 1 to 4 of SHB1 mark the included locations
    /// (Module.SCMD_SHB1_SHB_INCL_LOC); the next bit marks the sixth.
    /// </summary>
    internal class IQScmd
    {
        internal const byte SCMD_SHB1_SHB_INCL_EP6 = 0x20;
    }
}
