/// <summary>
/// Small classes that each wrap a single value in a public field of a reference object; the value
/// is a char, a uint or one of the emulator's enum types. Code that holds the same wrapper instance
/// sees changes made through it, which a plain value-type variable would not allow.
/// </summary>
internal class __boxed_System_Char
{
    public char value;
}

internal class __boxed_System_UInt32
{
    public uint value;
}

internal class __boxed_Miroria_WirelessChEmulator_ChanInputSourceType
{
    public Miroria.WirelessChEmulator.ChanInputSourceType value;
}

internal class __boxed_Miroria_WirelessChEmulator_ChanOutputSinkType
{
    public Miroria.WirelessChEmulator.ChanOutputSinkType value;
}

internal class __boxed_Miroria_WirelessChEmulator_CorrModeType
{
    public Miroria.WirelessChEmulator.CorrModeType value;
}

internal class __boxed_Miroria_WirelessChEmulator_DEEPlayModeType
{
    public Miroria.WirelessChEmulator.DEEPlayModeType value;
}

internal class __boxed_Miroria_WirelessChEmulator_DelayModeType
{
    public Miroria.WirelessChEmulator.DelayModeType value;
}

internal class __boxed_Miroria_WirelessChEmulator_DriverFunction_AutosetStatusType
{
    public Miroria.WirelessChEmulator.DriverFunction.AutosetStatusType value;
}

internal class __boxed_Miroria_WirelessChEmulator_DriverFunction_CommandStatusType
{
    public Miroria.WirelessChEmulator.DriverFunction.CommandStatusType value;
}
