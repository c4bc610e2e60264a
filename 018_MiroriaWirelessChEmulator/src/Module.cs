using System.Runtime.CompilerServices;
using System.Security;
using SCmd = WirelessChemulatorManager.IQScmd.IQScmd;

internal class Module {
    // The C runtime maths functions, on System.Math (there is no native runtime to call here).
    public static double ceil(double x) { return System.Math.Ceiling(x); }

    public static double floor(double x) { return System.Math.Floor(x); }

    public static double sqrt(double x) { return System.Math.Sqrt(x); }

    public static double pow(double x, double y) { return System.Math.Pow(x, y); }

    public static double log10(double x) { return System.Math.Log10(x); }

    public static double cos(double x) { return System.Math.Cos(x); }

    /// <summary>
    /// dB offset taken off the real-time power readings, which are relative to full scale.
    /// </summary>
    internal const double dhf = 0.0;

    /// <summary>
    /// Text of an out-of-range value: the value, then every range it may take.
    /// </summary>
    public static string CreateValueMessage(Miroria.WirelessChEmulator.Framework.RangeListContainer range, string value) {
        System.Text.StringBuilder sb = new System.Text.StringBuilder("Value " + value + " is not in range:");
        foreach (Miroria.WirelessChEmulator.Framework.RangeContainer r in range.List)
            sb.Append(" [" + r.MinVal + ", " + r.MaxVal + "]");
        return sb.ToString();
    }

    /// <summary>
    /// The messages of the errors the instrument reported, one a line.
    /// </summary>
    public static string createInstrCmdExceptionMsg(System.Collections.ArrayList exceptions) {
        return "Instrument command error:" + joinMessages(exceptions);
    }

    public static string createConnectionExceptionMsg(System.Collections.ArrayList exceptions) {
        return "Connection error:" + joinMessages(exceptions);
    }

    static string joinMessages(System.Collections.ArrayList exceptions) {
        System.Text.StringBuilder sb = new System.Text.StringBuilder();
        if (exceptions != null)
            foreach (object e in exceptions)
                sb.Append(System.Environment.NewLine + (e is System.Exception ? ((System.Exception)e).Message : System.Convert.ToString(e)));
        return sb.ToString();
    }

    /// <summary>
    /// Message for a feature the unit does not have, named by the caller.
    /// </summary>
    public static string GetFeatureAbsentName(string s) {
        return s + " Feature Missing";
    }

    /// <summary>
    /// Ids 10 and 12 mean different things here than in GetCommFailureName.
    /// </summary>
    public static string GetFeatureAbsentName(int id) {
       string failureMsg = null;
        switch (id)
        {
            case 10:
              failureMsg = "Multibox Feature Missing";
              break;
            case 12:
              failureMsg = "AOA Feature Missing";
              break;
            default:
              failureMsg = "Unknown Feature Missing";
              break;
        }
        return failureMsg;
    }

    public static string GetCommFailureName(int id) {
        string failureMsg = null;
        switch (id)
        {
            case 10:
              failureMsg = "Request Timed Out";
              break;
            case 12:
              failureMsg = "Could not connect to box";
              break;
            default:
              failureMsg = "Unknown Communication Failure";
              break;
        }
        return failureMsg;
    }

    /// <summary>
    /// Maps 0..3 to the single bits 2, 4, 8 and 16. Any value of 4 or more gives the EP6 constant.
    /// </summary>
    public static byte SCMD_SHB1_SHB_INCL_LOC(byte x) {
       if (x < 4)
          return (byte)(1 << (x + 1));
       else
          return SCmd.SCMD_SHB1_SHB_INCL_EP6;
    }

    public static double pow(double _X, int _Y) { return dxs(_X, _Y); }
    /// <summary>
    /// The power is computed in int and only widened afterwards, so it wraps before becoming a
    /// double.
    /// </summary>
    public static double pow(int _X, int _Y) { return dxt(_X, _Y); }

    /// <summary>
    /// Exponentiation by squaring: _X is squared each pass and multiplied into _Z for each set bit
    /// of _N. Example: 3^5 takes _N = 101b, so _Z = 3 * 81 = 243. _Y = 0 returns 1.0 on the first
    /// pass, including for _X = 0.
    /// </summary>
    public static double dxs(double _X, int _Y) {	// compute _X ^ _Y as double
        uint _N;
        if (_Y >= 0)
            _N = (uint) _Y;
        else
            _N = (uint) -_Y;

        double _Z = 1.0;
        for (; ; _X *= _X) {
            if ((_N & 1) != 0)
                _Z *= _X;
            _N >>= 1;
            if (_N == 0)
                return (_Y < 0 ? 1.0 / _Z : _Z);
            }
        }

    /// <summary>
    /// Same loop in int arithmetic. Products wrap on overflow. A negative _Y uses integer division,
    /// so the result is 0 unless _Z is 1 or -1, and _Z = 0 throws DivideByZeroException.
    /// </summary>
    public static int dxt(int _X, int _Y) {	// compute _X ^ _Y as int
        uint _N;
        if (_Y >= 0)
            _N = (uint) _Y;
        else
            _N = (uint) -_Y;

        int _Z = 1;
        for (; ; _X *= _X) {
            if ((_N & 1) != 0)
                _Z *= _X;
            _N >>= 1;
            if (_N == 0)
                return (_Y < 0 ? 1 / _Z : _Z);
            }
        }

	}
