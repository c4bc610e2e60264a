''' <summary>
''' Collects the string IDs that name suite, fader, channel, path, interferer and correlation
''' parameters, along with speed-of-light constants, and maps some of those IDs to .NET numeric
''' format patterns through GetFormatString. The APIList class supplies fixed arrays of option
''' strings. AWGNBandwidthList formats its values with GetFormatString, so changing a pattern here
''' also changes that list's text. The two averaging lists compute their entries from powers of two
''' instead of storing them. Every member is Shared or module-level, and no state is kept between
''' calls.
''' </summary>
Public Module APIConst
    'Speed of light constants
    Public Const SpeedOfLight As Double = 299792458
    ''' <summary>
    ''' Equals SpeedOfLight multiplied by 3.6, the factor that turns metres per second into
    ''' kilometres per hour: 299792458 × 3.6 = 1079252848.8.
    ''' </summary>
    Public Const SpeedOfLightAPI As Double = 1079252848.8
    Public Const DopplerConvFactor As Double = 0.0000036

    ''' <summary>
    ''' Maps a parameter ID to the pattern passed to Format or ToString for that value. Matching is
    ''' an exact string comparison against the constants below, and the first matching Case wins, so
    ''' each ID constant must keep a distinct value. "0.0" and "0.000" fix the number of decimals,
    ''' while "0.0##" always keeps one decimal and adds up to two more only when they are non-zero.
    ''' </summary>
    Public Function GetFormatString(ByVal sParamID As String) As String

        Select Case sParamID
            ' Several IDs, this one included, return an empty string instead of a digit pattern,
            ' so callers formatting these values get no fixed decimal count from here.
            Case INTERF_MODE
                Return ""
            Case INTERF_AWGN_BANDWIDTH
                Return "0.0##"
            Case INTERF_CN_RATIO
                Return "0.0"
            Case INTERF_RECEIVER_BW
                Return "0.0##"
            Case INTERF_POWER_UNITS
                Return ""
            Case INTERF_CN0_RATIO
                Return "0.0"
            Case INTERF_EBN0_RATIO
                Return "0.0"

            ' Bit rate and both frequency IDs share the three-decimal pattern.
            Case INTERF_BIT_RATE
                Return "0.000"
            Case CHAN_CARRIER_FREQ
                Return "0.000"
            Case CHAN_IF_FREQ
                Return "0.000"

            ' Count-like entries use "0", which rounds to a whole number with no decimal point.
            Case CHAN_NUM_PATHS
                Return "0"

            Case CHAN_MOBILE_VELOCITY
                Return "0.000"

            Case CHAN_SET_INPUT_LEVEL
                Return "0.00"
            Case CHAN_SET_OUTPUT_LEVEL
                Return "0.00"
            Case CHAN_BD_ACTIVE_BINS
                Return "0"

            Case CHAN_BD_STATE_DURATION
                Return "0.000"
            ' The "0.0###" pattern used by the three birth-death delay entries shows at least one
            ' and at most four decimals, so 0.25 prints as 0.25 and 3 prints as 3.0.
            Case CHAN_BD_BIN_ARRAY
                Return "0.0###"
            Case CHAN_BD_DELAY_RES
                Return "0.0###"
            Case CHAN_BD_INIT_DELAY
                Return "0.0###"

            Case CHAN_MEAS_TRIG_THRESH
                Return "0.0"

            Case PATH_ENABLED
                Return ""

            Case PATH_STATUS
                Return ""

            ' Doppler gets two decimals when given as a frequency and three when given as a
            ' velocity.
            Case PATH_FADING_DOPP_FREQ
                Return "0.00"
            Case PATH_FADING_DOPP_VEL
                Return "0.000"

            Case PATH_PHASE_SHIFT
                Return "0.0"
            Case PATH_FREQ_SHIFT
                Return "0.00"

            Case PATH_LOS_AOA_DEG
                Return "0.0"
            Case PATH_LOS_DOPPLER_FREQ
                Return "0.0"
            Case PATH_RICIAN_K
                Return "0.0"

            Case PATH_FAD_SPEC_SHAPE
                Return ""

            Case PATH_DELAY_MODE
                Return ""
            Case PATH_DELAY_VALUE
                Return "0.0000"
            Case PATH_DELAY_MIN
                Return "0.0000"
            Case PATH_DELAY_MAX
                Return "0.0000"
            Case PATH_DELAY_FREQ
                Return "0.000"
            Case PATH_DELAY_PERIOD
                Return "0.000"

            Case PATH_REL_PATH_LOSS
                Return "0.0"
            Case PATH_LN_ENABLED
                Return ""
            Case PATH_LN_RATE
                Return "0.000"
            Case PATH_LN_STD_DEV
                Return "0"

            Case CORR_INS_AWGNS_COF_VAL
                Return "0.00"
            Case CORR_CHANS_COF_VAL
                Return "0.00"
            Case CHAN_CABLE_LOSS
                Return "0.00"
            Case CHAN_RELT_POW
                Return "0.00"
            Case CHAN_CREST_FAC
                Return "0.0"
            Case CHAN_DUTY_CYCLE
                Return "0.0"
            Case CHAN_MEAS_CTON
                Return "0.00"
            Case SUITE_CORR_COEF_MATRIX
                Return "0.00"
            ' An unknown ID is reported through Utilities.MiroriaErrorMessage with the current
            ' stack trace. No Return follows, so the function ends with the String default,
            ' Nothing.
            Case Else
                Utilities.MiroriaErrorMessage(-1, "APIInterface.GetFormatString:  Unrecognized ParamID='" & sParamID & "'", True, System.Environment.StackTrace, "")
        End Select
    End Function


#Region "SR5500 Suite STATUS-SYSTEM Constants"
    'STATUS: Suite level constants
    Public Const SUITE_SYNC As String = "SuiteSync"
    Public Const SUITE_SYNC_Debug As String = "SuiteSyncDebug"
    Public Const SUITE_UNSYNC As String = "SuiteUnsync"
    Public Const SUITE_PLAYER_STATE As String = "SuitePlayerState"
    Public Const SUITE_RENUM_START_SYS As String = "SuiteRenumberSystem"
    ''' <summary>
    ''' Unlike its neighbours, this ID's value carries no Suite prefix, so code that matches on the
    ''' text must use "SetLastSystem" exactly.
    ''' </summary>
    Public Const SUITE_SET_LAST_SYS As String = "SetLastSystem"
    Public Const SUITE_CLEAR_LAST_SYS As String = "SuiteClearLastSystem"
    Public Const SUITE_CONN_STATE As String = "SuiteConnectionState"
    Public Const SUITE_IS_INSYNC As String = "SuiteIsInSync"
    Public Const SUITE_IS_CONNECTED As String = "SuiteIsConnected"
    Public Const SUITE_DEE_PLAY_MODE As String = "SuiteDEEPlayMode"
    ''' <summary>
    ''' SUITE_CORR_COEF_MATRIX is the only suite-level ID that GetFormatString recognises, and it is
    ''' given two decimals.
    ''' </summary>
    Public Const SUITE_CORR_COEF_MATRIX As String = "SuiteCorrCoefMatrix"
    Public Const SUITE_CORR_IS_VALID As String = "SuiteCorrIsValid"
    Public Const SUITE_CORR_MODE As String = "SuiteCorrMode"
    Public Const SUITE_CORR_TYPE As String = "SuiteCorrType"
#End Region

#Region "SR5500 FADER STATUS-SYSTEM Constants"

    'STATUS: Fader level constants
    Public Const FADER_PLAYER_STATE As String = "FaderPlayerState"
    ''' <summary>
    ''' No fader ID appears in GetFormatString, so passing one there takes its error branch.
    ''' </summary>
    Public Const FADER_RF_FREQ_MODE As String = "FaderRFFreqMode"
    Public Const FADER_MANUFACTURER As String = "FaderManufacturer"
    Public Const FADER_MODEL As String = "FaderModel"
    Public Const FADER_FIRMWARE_VERSION As String = "FaderFirmwareVersion"
    Public Const FADER_API_VERSION As String = "FaderAPIVersion"
    Public Const FADER_CHAN_CONFIG As String = "FaderChanConfig"
    Public Const FADER_CMD_ASYNCINFO_STATUS As String = "AsyncInfoCmdStatus"

    'System interface
    Public Const FADER_API_RELEASE As String = "FaderAPIRelease"
    Public Const FADER_ASA_VALID As String = "FaderASAIsValid"
    Public Const FADER_ASA_PASSWORD As String = "FaderASAPassword"
    Public Const FADER_ASA_EXP As String = "FaderASAExpiration"
    Public Const FADER_FW_RELEASE As String = "FaderFramewareRelease"
    Public Const FADER_MODULE_VERSION As String = "FaderModuleVersion"
    Public Const FADER_RF_CONVERTER_EXIST As String = "FaderRfConverterExist"
    Public Const FADER_10MHZ_REF_EXIST As String = "Fader10MHzRefExist"
    Public Const FADER_AWGN_OPT_AVAILABLE As String = "FaderAWGNOption"
    Public Const FADER_IS_SYNCHRONIZED As String = "FaderIsSynchronized"
    ''' <summary>
    ''' The MAC address, channel count, active-in-suite and DEE-state IDs drop the Fader prefix in
    ''' their values.
    ''' </summary>
    Public Const FADER_MAC_ADDRESS As String = "MACAddress"
    Public Const FADER_NUM_CHANNELS As String = "NumberOfChannels"
    Public Const FADER_IS_ACTIVE_INSUITE As String = "IsActiveInSuite"
    Public Const FADER_NUM_DEE_STATES As String = "NumberOfDEEStates"
    Public Const FADER_IS_UPPER_BAND_AVAILABLE As String = "FaderIsUpperBandExist"
    Public Const FADER_IS_Middle_BAND_AVAILABLE As String = "FaderIsMiddleBandExist"
#End Region

    'System interface IP address, IsConnected
    Public Const COMM_IP_ADDRESS As String = "IPAddress"
    ''' <summary>
    ''' These communication IDs are also absent from GetFormatString.
    ''' </summary>
    Public Const COMM_ISCONNECTED As String = "IsConnected"

#Region "SR5500 Channel CONFIGURATION Constants"

    'CONFIGURATION: Channel level constants
    Public Const CHAN_CARRIER_FREQ As String = "ChanCarrierFreq"
    Public Const CHAN_NUM_PATHS As String = "ChanNumPaths"
    Public Const CHAN_MOBILE_VELOCITY As String = "ChanMobileVelocity"
    Public Const CHAN_SET_INPUT_LEVEL As String = "ChanSetInputLevel"
    Public Const CHAN_SET_OUTPUT_LEVEL As String = "ChanSetOutputLevel"
    Public Const CHAN_BD_ACTIVE_BINS As String = "ChanBDActiveBins"             'Active bins for birth death paths (FadType=FADTYPE_BIRTH_DEATH only)
    Public Const CHAN_BD_STATE_DURATION As String = "ChanBDStateDuration"       'Time between updates of BD paths
    Public Const CHAN_BD_BIN_ARRAY As String = "ChanBDBinArray"
    Public Const CHAN_BD_INIT_DELAY As String = "ChanBDInitDelay"
    Public Const CHAN_BD_DELAY_RES As String = "ChanBDDelayRes"

    ''' <summary>
    ''' Of this group only CHAN_MEAS_TRIG_THRESH has a pattern in GetFormatString, with one decimal;
    ''' the other IDs here reach its error branch.
    ''' </summary>
    Public Const CHAN_MEAS_TYPE As String = "ChanMeasType"
    Public Const CHAN_OUTPUT_TYPE As String = "ChanOutpType"
    Public Const CHAN_MEAS_NUM_OUTPUT_AVGS As String = "ChanMeasNumOutputAvgs"
    Public Const CHAN_MEAS_NUM_AVGS As String = "ChanMeasNumAvgs"
    Public Const CHAN_MEAS_TRIG_THRESH As String = "ChanMeasTrigThresh"
    Public Const CHAN_BYPASSED As String = "ChanBypassed"

    'CONFIGURARION: MCM related (dual-channel SR5510 configurator)
    Public Const CHAN_CABLE_LOSS As String = "ChanCableLoss"
    Public Const CHAN_RESET_DEFAULT As String = "ChanResetToDefault"
    Public Const CHAN_RELT_POW As String = "ChanReltPow"
    Public Const CHAN_CREST_FAC As String = "ChanCrestFactor"
    Public Const CHAN_DUTY_CYCLE As String = "ChanDutyCycle"

    'AWGN related
    Public Const CHAN_MEAS_INPUT As String = "ChanMeasredInput"
    Public Const CHAN_MEAS_OUTPUT As String = "ChanMeasredOutput"
    Public Const CHAN_MEAS_CTON As String = "ChanMeasredCtoN"

#Region " Gen2 Channel "
    ''' <summary>
    ''' Formatted with three decimals, the same as CHAN_CARRIER_FREQ.
    ''' </summary>
    Public Const CHAN_IF_FREQ As String = "ChanIFFreq"

    Public Const CHAN_INPUT_SOURCE As String = "ChanInputSource"
    Public Const CHAN_OUTPUT_SINK As String = "ChanOutputSink"


#End Region
    Public Const CHAN_ACTIVE_PATH_LN_ENABLE As String = "ChanActivePathLNEnable"
    Public Const CHAN_LN_ENABLE As String = "ChanLNEnable"
#Region "SR5500 Path CONFIGURATION Constants"
    'CONFIGURATION: Path level constants
    Public Const PATH_ENABLED As String = "PathEnabled"
    Public Const PATH_STATUS As String = "PathStatus"

    Public Const PATH_FADING_DOPP_FREQ As String = "PathFadingDoppFreq"
    Public Const PATH_FADING_DOPP_VEL As String = "PathFadingDoppVel"
    Public Const PATH_PHASE_SHIFT As String = "PathPhaseShift"
    Public Const PATH_FREQ_SHIFT As String = "PathFreqShift"

    Public Const PATH_LOS_AOA_DEG As String = "PathLOSAOA"
    Public Const PATH_LOS_DOPPLER_FREQ As String = "PathLOSDoppler"
    Public Const PATH_RICIAN_K As String = "PathRicianK"

    Public Const PATH_FAD_SPEC_SHAPE As String = "PathFadSpecShape"
    Public Const PATH_DELAY_MODE As String = "PathDelayMode"
    Public Const PATH_DELAY_VALUE As String = "PathDelayValue"
    Public Const PATH_DELAY_MIN As String = "PathDelayMin"
    Public Const PATH_DELAY_MAX As String = "PathDelayMax"
    Public Const PATH_DELAY_FREQ As String = "PathDelayFreq"
    Public Const PATH_DELAY_PERIOD As String = "PathDelayPeriod"
    Public Const PATH_REL_PATH_LOSS As String = "PathRelPathLoss"

    ''' <summary>
    ''' GetFormatString shows the rate with three decimals but the standard deviation as a whole
    ''' number, so fractional standard deviations are rounded when displayed.
    ''' </summary>
    Public Const PATH_LN_ENABLED As String = "PathLNEnabled"
    Public Const PATH_LN_RATE As String = "PathLNRate"
    Public Const PATH_LN_STD_DEV As String = "PathLNStdDev"


#End Region


#End Region

#Region "SR5500 Interferer CONFIGURATION Constants"

    'CONFIGURARION: Interferer level constants
    Public Const INTERF_MODE As String = "InterfMode"
    Public Const INTERF_CN_RATIO As String = "InterfCNRatio"
    Public Const INTERF_CN0_RATIO As String = "InterfCN0Ratio"
    Public Const INTERF_EBN0_RATIO As String = "InterfEBN0Ratio"
    Public Const INTERF_AWGN_BANDWIDTH As String = "InterfAWGNBandWidth"
    Public Const INTERF_POWER_UNITS As String = "InterfPowerUnits"
    Public Const INTERF_BIT_RATE As String = "InterfBitRate"
    Public Const INTERF_RECEIVER_BW As String = "InterfReceiverBandWidth"

#End Region

#Region "SR5500 CORR-related Constants"

    'CORR: Instrument and channel level constants
    Public Const CORR_INS_AWGNS_COF_VAL As String = "AWGNsCorCofValInstrument"
    ''' <summary>
    ''' Only the two coefficient-value IDs in this group are known to GetFormatString, both with two
    ''' decimals; the status and mode IDs are not.
    ''' </summary>
    Public Const CORR_INS_AWGNS_ISVALID As String = "AWGNsCorrStatusInstrument"
    Public Const CORR_CHANS_COF_VAL As String = "ChansCorCofVal"
    Public Const CORR_CHANS_ISVALID As String = "ChansCorrStatus"
    Public Const CORR_SUITE_ISVALID As String = "SuiteCorrStatus"
    Public Const CORR_CHANS_MODE As String = "ChansCorrMode"
    Public Const CORR_MODE_SUITE As String = "CorrModeSuite"
    Public Const CORR_TYPE_SUITE As String = "CorrTypeSuite"

#End Region


End Module

''' <summary>
''' Each function builds a new array on every call, so a caller can modify the result without
''' affecting later calls. Element order is fixed by the literals, so reordering an array changes
''' which position each option occupies.
''' </summary>
Public Class APIList
    Public Shared Function NumOfUnitsList() As String()
        Return New String() {"1", "2", "3", "4"}
    End Function

    Public Shared Function SyncModeList() As String()
        Return New String() {"Active", "Inactive"}
    End Function

    Public Shared Function TrueFalseList() As String()
        Return New String() {"True", "False"}
    End Function
    Public Shared Function OnOffList() As String()
        ' The two choices are numeric text built with the "0.00" pattern. Format follows the
        ' current culture, so with a comma decimal separator they read 0,00 and 1,00.
        Return New String() {Format(0.0, "0.00"), Format(1.0, "0.00")}
    End Function
    Public Shared Function YesNoList() As String()
        Return New String() {"Yes", "No"}
    End Function

    Public Shared Function ModTypeList() As String()
        Return New String() {"Static", "Rayleigh", "Rician"}
    End Function

    Public Shared Function FadSpecShapeList() As String()
        Return New String() {"Classic 3 dB", "Classic 6 dB", "Round", "Flat", "Round 12 dB"}
    End Function

    Public Shared Function DelayModeList() As String()
        Return New String() {"Fixed", "Sliding Delay", "Birth Death"}
    End Function

    Public Shared Function InterfModeList() As String()
        Return New String() {"OFF", "AWGN"}
    End Function

    Public Shared Function AWGNBandwidthList() As String()
        ' Each bandwidth uses the INTERF_AWGN_BANDWIDTH pattern "0.0##", giving 1.625, 3.25, 6.5,
        ' 13.0 and 26.0. Each value is double the one before it.
        Return New String() {Format(1.625, APIConst.GetFormatString(INTERF_AWGN_BANDWIDTH)), Format(3.25, APIConst.GetFormatString(INTERF_AWGN_BANDWIDTH)), Format(6.5, APIConst.GetFormatString(INTERF_AWGN_BANDWIDTH)), Format(13.0, APIConst.GetFormatString(INTERF_AWGN_BANDWIDTH)), Format(26.0, APIConst.GetFormatString(INTERF_AWGN_BANDWIDTH))}
    End Function
    Public Shared Function InterfPowerUnitsList() As String()
        Return New String() {"C/N", "C/No", "Eb/No"}
    End Function

    Public Shared Function MeasTypeList() As String()
        Return New String() {"Continuous", "Triggered"}
    End Function

    Public Shared Function OutputTypeList() As String()
        Return New String() {"Measured", "Calculated"} 'sync with instr enumerations
    End Function

    ''' <summary>
    ''' Builds entries for averaging counts 2^16 through 2^31. Each entry shows the count and a
    ''' duration computed as count × 0.000205128205128205 ms, with the unit chosen by the size of
    ''' the duration.
    ''' </summary>
    Public Shared Function MeasNumOutputAveragesList() As String()

        Dim nIndex As Integer
        Dim dTime As Double
        ' Sixteen slots, indices 0 to 15, filled at nIndex − 16.
        Dim sList(15) As String

        For nIndex = 16 To 31
            ' For nIndex = 16, 65536 × 0.000205128205128205 ≈ 13.4433 ms, so the entry reads
            ' "65536 => 13.4433 ms".
            dTime = 0.000205128205128205 * (2 ^ nIndex)   'time in milliseconds
            ' Below 1 ms the time is shown in microseconds with one decimal. From 1 up to 1000 ms
            ' it is shown in milliseconds with four decimals, and at 1000 ms and above in seconds.
            ' The smallest time in this list is about 13.44 ms, so the microsecond branch is never
            ' taken here. The switch to seconds happens at 2^23: 8388608 × 0.000205128… ≈ 1720.7
            ' ms, shown as 1.7207 s.
            If dTime < 1 Then
                dTime = dTime * 1000
                sList(nIndex - 16) = (2 ^ nIndex).ToString & " => " & dTime.ToString("0.0") & " us"
            ElseIf dTime < 1000 Then
                ' The ^ operator yields a Double; powers up to 2^31 are exact and print without a
                ' decimal part.
                sList(nIndex - 16) = (2 ^ nIndex).ToString & " => " & dTime.ToString("0.0000") & " ms"
            Else
                ' At 2^31 the time is about 440509.47 ms, which is printed as 440.5095 s.
                dTime = dTime / 1000
                sList(nIndex - 16) = (2 ^ nIndex).ToString & " => " & dTime.ToString("0.0000") & " s"
            End If

        Next

        Return sList

    End Function


    ''' <summary>
    ''' Uses the same computation as the output list but for counts 2^1 through 2^31, giving 31
    ''' entries.
    ''' </summary>
    Public Shared Function MeasNumInputAveragesList() As String()

        Dim nIndex As Integer
        Dim dTime As Double
        ' Thirty-one slots, indices 0 to 30, filled at nIndex − 1.
        Dim sList(30) As String

        For nIndex = 1 To 31
            dTime = 0.000205128205128205 * (2 ^ nIndex)   'time in milliseconds
            ' All three branches occur in this list. 2^1 gives 2 × 0.000205128… ≈ 0.00041 ms,
            ' shown as "2 => 0.4 us". 2^12 is the last microsecond entry, at about 840.2 us. 2^13
            ' gives about 1.6804 ms. From 2^23 onward the seconds branch applies.
            If dTime < 1 Then
                dTime = dTime * 1000
                sList(nIndex - 1) = (2 ^ nIndex).ToString & " => " & dTime.ToString("0.0") & " us"
            ElseIf dTime < 1000 Then
                sList(nIndex - 1) = (2 ^ nIndex).ToString & " => " & dTime.ToString("0.0000") & " ms"
            Else
                dTime = dTime / 1000
                sList(nIndex - 1) = (2 ^ nIndex).ToString & " => " & dTime.ToString("0.0000") & " s"
            End If

        Next

        Return sList

    End Function

    Public Shared Function RFFreqModeList() As String()
        Return New String() {"Lower Band (400MHz-2700MHz)", "Middle Band (3350MHz-3850MHz)", "Upper Band (4100MHz-6000MHz)"}
    End Function

    Public Shared Function ChanConfigList() As String()
        Return New String() {"Single", "Dual", "Rx Diversity", "Tx Diversity"}
    End Function

    Public Shared Function CorrChansModeList() As String()
        Return New String() {"Component", "Envelope"}
    End Function

    Public Shared Function DelayUnits() As String()
        Return New String() {"us", "km", "mi", "m", "ft"}
    End Function

    Public Shared Function VelocityUnits() As String()
        Return New String() {"km/h", "mi/h", "m/s", "ft/s"}
    End Function

    Public Shared Function SuiteCorrTypeList() As String()
        Return New String() {"SuiteBased", "InstrumentBased"}
    End Function
End Class
