' Converts emulator enumeration values to display strings and back, with one pair of shared
' functions per enumeration: a value-to-text function and its text-to-value inverse. Forward
' functions do not throw on an unlisted value; they return "Unrecognized: " plus the value's
' ToString text, and from the command-status group on they first show a modal message box. Inverse
' functions accept only the exact strings listed and throw StringToEnumConversionException
' otherwise, so renaming a string in one direction must be matched in the other. Two groups read
' their text from APIList lists by index, and the last pair packs a Double array into
' underscore-separated text and unpacks it again.
Imports Miroria.WirelessChEmulator

''' <summary>
''' Holds only Shared functions and no fields, so callers need no instance and the functions can be
''' called in any order.
''' </summary>
Public Class APIConv

#Region "ModulationType (Modulation)"
    ''' <summary>
    ''' The four listed members get fixed names. Any other value, such as an integer cast to the
    ''' enum with no matching member, falls to Case Else and yields text like "Unrecognized: 9"
    ''' rather than an exception.
    ''' </summary>
    Public Shared Function ModTypeToString(ByVal eModType As Miroria.WirelessChEmulator.ModulationType) As String
        Select Case eModType
            Case ModulationType.Nakagami
                Return "Nakagami"
            Case ModulationType.Static
                Return "Static"
            Case ModulationType.Rayleigh
                Return "Rayleigh"
            Case ModulationType.Rician
                Return "Rician"
            Case Else
                ' Enum ToString gives the member name for a defined but unlisted member, or the
                ' bare number for an undefined value.
                Return "Unrecognized: " & eModType.ToString
        End Select
    End Function

    ''' <summary>
    ''' Inverse of ModTypeToString. Each accepted string is the exact text that function returns,
    ''' matched by equality under the project's Option Compare setting. An "Unrecognized: ..."
    ''' string from the forward function is never accepted back.
    ''' </summary>
    Public Shared Function StringToModType(ByVal sModType As String) As Miroria.WirelessChEmulator.ModulationType
        Select Case sModType
            Case "Nakagami"
                Return ModulationType.Nakagami
            Case "Static"
                Return ModulationType.Static
            Case "Rayleigh"
                Return ModulationType.Rayleigh
            Case "Rician"
                Return ModulationType.Rician
            Case Else
                ' Chr(34) wraps the rejected text in double quotes, so leading or trailing spaces
                ' are visible in the message. A Nothing argument matches no Case and also ends up
                ' here.
                Throw New StringToEnumConversionException _
                ("The string: " & Chr(34) & sModType & Chr(34) & _
                " could not be converted to Miroria.WirelessChEmulator.ModulationType")
        End Select
    End Function
#End Region

#Region "FadingSpectrumShapeType (Fading Spec)"
    ''' <summary>
    ''' Two members use dB-suffixed text and one does not; the inverse below depends on these exact
    ''' spellings, including the spaces.
    ''' </summary>
    Public Shared Function FadSpecShapeToString(ByVal eFadSpecShape As Miroria.WirelessChEmulator.FadingSpectrumShapeType) As String
        Select Case eFadSpecShape
            Case FadingSpectrumShapeType.ClassicThreeDb
                Return "Classic 3 dB"
            Case FadingSpectrumShapeType.ClassicSixDb
                Return "Classic 6 dB"
            Case FadingSpectrumShapeType.Flat
                Return "Flat"
            Case FadingSpectrumShapeType.RoundThreeDb
                ' RoundThreeDb shows as plain "Round", not "Round 3 dB", while RoundTwefDb carries
                ' its suffix. StringToFadSpecShape therefore maps "Round" back to RoundThreeDb.
                Return "Round"
            Case FadingSpectrumShapeType.RoundTwefDb
                Return "Round 12 dB"
            Case Else
                Return "Unrecognized: " & eFadSpecShape.ToString
        End Select
    End Function

    ''' <summary>
    ''' The Case order differs from the forward function, but that has no effect because every
    ''' listed string is distinct.
    ''' </summary>
    Public Shared Function StringToFadSpecShape(ByVal sFadSpecShape As String) As Miroria.WirelessChEmulator.FadingSpectrumShapeType
        Select Case sFadSpecShape
            Case "Classic 3 dB"
                Return FadingSpectrumShapeType.ClassicThreeDb
            Case "Classic 6 dB"
                Return FadingSpectrumShapeType.ClassicSixDb
            Case "Round"
                Return FadingSpectrumShapeType.RoundThreeDb
            Case "Flat"
                Return FadingSpectrumShapeType.Flat
            Case "Round 12 dB"
                Return FadingSpectrumShapeType.RoundTwefDb
            Case Else
                Throw New StringToEnumConversionException _
                 ("The string: " & Chr(34) & sFadSpecShape & Chr(34) & _
                 " could not be converted to Miroria.WirelessChEmulator.FadingSpectrumShapeType")
        End Select
    End Function
#End Region

#Region "DelayModeType (Delay Mode)"
    ''' <summary>
    ''' Maps the three delay modes to words separated by spaces. The inverse expects these strings
    ''' with their single internal space.
    ''' </summary>
    Public Shared Function DelayModeToString(ByVal eDelayMode As Miroria.WirelessChEmulator.DelayModeType) As String
        Select Case eDelayMode
            Case DelayModeType.BirthDeath
                Return "Birth Death"
            Case DelayModeType.Fixed
                Return "Fixed"
            Case DelayModeType.SlidingDelay
                Return "Sliding Delay"
            Case Else
                Return "Unrecognized: " & eDelayMode.ToString
        End Select
    End Function
    ''' <summary>
    ''' Accepts only the three strings produced by DelayModeToString; for example, "BirthDeath"
    ''' without the space reaches Case Else and throws.
    ''' </summary>
    Public Shared Function StringToDelayMode(ByVal sDelayMode As String) As Miroria.WirelessChEmulator.DelayModeType
        Select Case sDelayMode
            Case "Birth Death"
                Return DelayModeType.BirthDeath
            Case "Fixed"
                Return DelayModeType.Fixed
            Case "Sliding Delay"
                Return DelayModeType.SlidingDelay
            Case Else
                Throw New StringToEnumConversionException _
                ("The string: " & Chr(34) & sDelayMode & Chr(34) & _
                " could not be converted to Miroria.WirelessChEmulator.DelayModeType")
        End Select
    End Function
#End Region

#Region "InterfererModeType (Interferer Mode)"
    ''' <summary>
    ''' "OFF" is returned in upper case, and StringToInterfMode matches it in that form.
    ''' </summary>
    Public Shared Function InterfModeToString(ByVal eInterfMode As Miroria.WirelessChEmulator.InterfererModeType) As String
        Select Case eInterfMode
            Case InterfererModeType.AWGN
                Return "AWGN"
            Case InterfererModeType.OFF
                Return "OFF"
            Case Else
                Return "Unrecognized: " & eInterfMode.ToString
        End Select
    End Function
    ''' <summary>
    ''' Inverse of InterfModeToString with the same two strings. Anything else, including "Off"
    ''' under binary comparison, throws.
    ''' </summary>
    Public Shared Function StringToInterfMode(ByVal sInterfMode As String) As Miroria.WirelessChEmulator.InterfererModeType
        Select Case sInterfMode
            Case "AWGN"
                Return InterfererModeType.AWGN
            Case "OFF"
                Return InterfererModeType.OFF
            Case Else
                Throw New StringToEnumConversionException _
                ("The string: " & Chr(34) & sInterfMode & Chr(34) & _
                " could not be converted to Miroria.WirelessChEmulator.InterfererModeType")
        End Select
    End Function
#End Region

#Region "InterfererPowerUnitsType (Interferer Units)"
    ''' <summary>
    ''' Takes the enum nested in clsInterferer rather than one from the emulator namespace. The zero
    ''' in the member names is shown as the letter "o" in "C/No" and "Eb/No".
    ''' </summary>
    Public Shared Function InterfPowUnitsToString(ByVal eInterfPowUnits As clsInterferer.InterfererPowerUnits) As String
        Select Case eInterfPowUnits
            Case clsInterferer.InterfererPowerUnits.CToN
                Return "C/N"
            Case clsInterferer.InterfererPowerUnits.CToNZero
                Return "C/No"
            Case clsInterferer.InterfererPowerUnits.EbToNZero
                Return "Eb/No"
            Case Else
                Return "Unrecognized: " & eInterfPowUnits.ToString
        End Select
    End Function
    ''' <summary>
    ''' Input must use the letter "o", exactly as InterfPowUnitsToString writes it; "C/N0" with a
    ''' digit zero is rejected.
    ''' </summary>
    Public Shared Function StringToInterfPowUnits(ByVal sInterfPowUnits As String) As clsInterferer.InterfererPowerUnits
        Select Case sInterfPowUnits
            Case "C/N"
                Return clsInterferer.InterfererPowerUnits.CToN
            Case "C/No"
                Return clsInterferer.InterfererPowerUnits.CToNZero
            Case "Eb/No"
                Return clsInterferer.InterfererPowerUnits.EbToNZero
            Case Else
                Throw New StringToEnumConversionException _
                ("The string: " & Chr(34) & sInterfPowUnits & Chr(34) & _
                " could not be converted to clsInterferer.InterfererPowerUnits")
        End Select
    End Function
#End Region

#Region "MeasurementModeType, (MOE Mode)"
    ''' <summary>
    ''' Two-member mapping with no translation beyond the member name itself.
    ''' </summary>
    Public Shared Function MeasTypeToString(ByVal eMeasMode As Miroria.WirelessChEmulator.MeasurementModeType) As String
        Select Case eMeasMode
            Case MeasurementModeType.Continuous
                Return "Continuous"
            Case MeasurementModeType.Triggered
                Return "Triggered"
            Case Else
                Return "Unrecognized: " & eMeasMode.ToString
        End Select
    End Function
    ''' <summary>
    ''' Inverse of MeasTypeToString; any other text throws StringToEnumConversionException.
    ''' </summary>
    Public Shared Function StringToMeasType(ByVal sMeasMode As String) As Miroria.WirelessChEmulator.MeasurementModeType
        Select Case sMeasMode
            Case "Continuous"
                Return MeasurementModeType.Continuous
            Case "Triggered"
                Return MeasurementModeType.Triggered
            Case Else
                Throw New StringToEnumConversionException _
                ("The string: " & Chr(34) & sMeasMode & Chr(34) & _
                " could not be converted to Miroria.WirelessChEmulator.MeasurementModeType")
        End Select
    End Function
#End Region

#Region "OutputPowerMeasModeType (Output Type)"
    ''' <summary>
    ''' Returns the member names as plain words, so the strings equal the enum names.
    ''' </summary>
    Public Shared Function OutputTypeToString(ByVal eOutputMode As Miroria.WirelessChEmulator.OutputPowerMeasModeType) As String
        Select Case eOutputMode
            Case OutputPowerMeasModeType.Calculated
                Return "Calculated"
            Case OutputPowerMeasModeType.Measured
                Return "Measured"
            Case Else
                Return "Unrecognized: " & eOutputMode.ToString
        End Select
    End Function
    ''' <summary>
    ''' Accepts "Calculated" or "Measured" only, the same text OutputTypeToString produces.
    ''' </summary>
    Public Shared Function StringToOutputType(ByVal sOutputMode As String) As Miroria.WirelessChEmulator.OutputPowerMeasModeType
        Select Case sOutputMode
            Case "Calculated"
                Return OutputPowerMeasModeType.Calculated
            Case "Measured"
                Return OutputPowerMeasModeType.Measured
            Case Else
                Throw New StringToEnumConversionException _
                ("The string: " & Chr(34) & sOutputMode & Chr(34) & _
                " could not be converted to Miroria.WirelessChEmulator.MeasurementModeType")
        End Select
    End Function
#End Region

#Region "RefStatusType (Parameter Status)"
    ''' <summary>
    ''' Unknown is a real member with its own string "Unknown". It differs from the "Unrecognized: "
    ''' fallback, which only appears for values outside the three cases.
    ''' </summary>
    Public Shared Function ParameterRefStatusTypeToString(ByVal eRefStatusType As Miroria.WirelessChEmulator.RefStatusType) As String
        Select Case eRefStatusType
            Case RefStatusType.External
                Return "External"
            Case RefStatusType.Internal
                Return "Internal"
            Case RefStatusType.Unknown
                Return "Unknown"
            Case Else
                Return "Unrecognized: " & eRefStatusType.ToString
        End Select
    End Function
    ''' <summary>
    ''' "Unknown" converts back successfully to RefStatusType.Unknown, unlike "Unrecognized" text,
    ''' which throws.
    ''' </summary>
    Public Shared Function StringToParameterRefStatusType(ByVal sRefStatusType As String) As Miroria.WirelessChEmulator.RefStatusType
        Select Case sRefStatusType
            Case "External"
                Return RefStatusType.External
            Case "Internal"
                Return RefStatusType.Internal
            Case "Unknown"
                Return RefStatusType.Unknown
            Case Else
                Throw New StringToEnumConversionException _
                ("The string: " & Chr(34) & sRefStatusType & Chr(34) & _
                " could not be converted to Miroria.WirelessChEmulator.RefStatusType")
        End Select
    End Function
#End Region

#Region "CorrModeType (Corr Chans Mode)"
    ''' <summary>
    ''' Returns APIList entries by position rather than literals: index 0 for MuTx and index 1 for
    ''' SigmaTx. Reordering that list swaps the text for both members here and in
    ''' StringToCorrChansMode together. The round trip still works, but text saved earlier would
    ''' then decode to the other member.
    ''' </summary>
    Public Shared Function CorrChansModeToString(ByVal eCorrChansMode As Miroria.WirelessChEmulator.CorrModeType) As String
        Select Case eCorrChansMode
            Case CorrModeType.MuTx
                Return APIList.CorrChansModeList()(0)
            Case CorrModeType.SigmaTx
                Return APIList.CorrChansModeList()(1)
            Case Else
                Return "Unrecognized: " & eCorrChansMode.ToString
        End Select
    End Function
    ''' <summary>
    ''' Each Case expression calls CorrChansModeList when it is tested, in order, until one matches.
    ''' A list with fewer than two entries therefore raises an indexing exception here instead of
    ''' the conversion exception.
    ''' </summary>
    Public Shared Function StringToCorrChansMode(ByVal sCorrChanMode As String) As Miroria.WirelessChEmulator.CorrModeType
        Select Case sCorrChanMode
            Case APIList.CorrChansModeList()(0)
                Return CorrModeType.MuTx
            Case APIList.CorrChansModeList()(1)
                Return CorrModeType.SigmaTx
            Case Else
                Throw New StringToEnumConversionException _
                ("The string: " & Chr(34) & sCorrChanMode & Chr(34) & _
                " could not be converted to Miroria.WirelessChEmulator.CorCofType")
        End Select
    End Function
#End Region

#Region "RFFrequencyModeType (RF Freq Mode)"
    ''' <summary>
    ''' Three band names, each written as two words with a single space.
    ''' </summary>
    Public Shared Function RFFreqModeToString(ByVal eRFFreqMode As Miroria.WirelessChEmulator.RFFrequencyModeType) As String
        Select Case eRFFreqMode
            Case RFFrequencyModeType.LowerBand
                Return "Lower Band"
            Case RFFrequencyModeType.UpperBand
                Return "Upper Band"
            Case RFFrequencyModeType.MiddleBand
                Return "Middle Band"
            Case Else
                Return "Unrecognized: " & eRFFreqMode.ToString
        End Select
    End Function

    ''' <summary>
    ''' Inverse of RFFreqModeToString; the Case order differs from the forward function, but the
    ''' strings are unique, so the order has no effect.
    ''' </summary>
    Public Shared Function StringToRFFreqMode(ByVal sRFFreqMode As String) As Miroria.WirelessChEmulator.RFFrequencyModeType
        Select Case sRFFreqMode
            Case "Lower Band"
                Return RFFrequencyModeType.LowerBand
            Case "Upper Band"
                Return RFFrequencyModeType.UpperBand
            Case "Middle Band"
                Return RFFrequencyModeType.MiddleBand
            Case Else
                Throw New StringToEnumConversionException _
                ("The string: " & Chr(34) & sRFFreqMode & Chr(34) & _
                " could not be converted to Miroria.WirelessChEmulator.RFFrequencyModeType")
        End Select
    End Function
#End Region

#Region "ChannelConfigModes (Channel Config)"
    ''' <summary>
    ''' Converts the channel-configuration enum nested in clsHardwareManager. "Single" and "Dual"
    ''' drop the word Channel that the member names carry.
    ''' </summary>
    Public Shared Function ChanConfigToString(ByVal eChanConfig As clsHardwareManager.ChannelConfigModes) As String
        Select Case eChanConfig
            Case clsHardwareManager.ChannelConfigModes.SingleChannel
                Return "Single"
            Case clsHardwareManager.ChannelConfigModes.DualChannel
                Return "Dual"
            Case clsHardwareManager.ChannelConfigModes.RxDiversityChannel
                Return "Rx Diversity"
            Case clsHardwareManager.ChannelConfigModes.TxDiversityChannel
                Return "Tx Diversity"
            Case Else
                Return "Unrecognized: " & eChanConfig.ToString
        End Select
    End Function

    ''' <summary>
    ''' Accepts only the four short forms returned by ChanConfigToString, so "SingleChannel" is
    ''' rejected.
    ''' </summary>
    Public Shared Function StringToChanConfig(ByVal sChanConfig As String) As clsHardwareManager.ChannelConfigModes
        Select Case sChanConfig
            Case "Single"
                Return clsHardwareManager.ChannelConfigModes.SingleChannel
            Case "Dual"
                Return clsHardwareManager.ChannelConfigModes.DualChannel
            Case "Rx Diversity"
                Return clsHardwareManager.ChannelConfigModes.RxDiversityChannel
            Case "Tx Diversity"
                Return clsHardwareManager.ChannelConfigModes.TxDiversityChannel
            Case Else
                Throw New StringToEnumConversionException _
                ("The string: " & Chr(34) & sChanConfig & Chr(34) & _
                " could not be converted to clsHardwareManager.ChannelConfigModes")
        End Select
    End Function
#End Region

#Region "FaderAsyncInfoCmdStatus, (Fader Async Set)"

    ''' <summary>
    ''' From here on, forward functions show a modal MessageBox before returning the "Unrecognized:
    ''' " text. The caller's thread is blocked until the user closes the dialog.
    ''' </summary>
    Public Shared Function FaderAsyncInfoCmdStatusToString(ByVal eCmdStatus As Miroria.WirelessChEmulator.DriverFunction.CommandStatusType) As String
        Select Case eCmdStatus
            Case Miroria.WirelessChEmulator.DriverFunction.CommandStatusType.Aborted
                Return "Aborted"
            Case Miroria.WirelessChEmulator.DriverFunction.CommandStatusType.Complete
                Return "Complete"
            Case Miroria.WirelessChEmulator.DriverFunction.CommandStatusType.Errored
                Return "Errored"
            Case Miroria.WirelessChEmulator.DriverFunction.CommandStatusType.InProgress
                Return "InProgress"
            Case Miroria.WirelessChEmulator.DriverFunction.CommandStatusType.TimedOut
                Return "TimedOut"
            ' csNotExecuted is shown as "NotExecuted", without the member's cs prefix.
            Case Miroria.WirelessChEmulator.DriverFunction.CommandStatusType.csNotExecuted
                Return "NotExecuted"
            Case Else
                ' The dialog appears even when the caller only logs or ignores the returned text.
                ' Each unrecognized value converted in a loop shows another box.
                MessageBox.Show("Unrecognized: " & eCmdStatus.ToString & vbCrLf & "APIConv")
                Return "Unrecognized: " & eCmdStatus.ToString
        End Select
    End Function

    ''' <summary>
    ''' Accepts the five strings listed. "NotExecuted", which FaderAsyncInfoCmdStatusToString can
    ''' return, is not among them, so it reaches Case Else, shows the box and throws.
    ''' </summary>
    Public Shared Function StringToFaderAsyncInfoCmdStatus(ByVal sCmdStatus As String) As Miroria.WirelessChEmulator.DriverFunction.CommandStatusType
        Select Case sCmdStatus
            Case "Aborted"
                Return Miroria.WirelessChEmulator.DriverFunction.CommandStatusType.Aborted
            Case "Complete"
                Return Miroria.WirelessChEmulator.DriverFunction.CommandStatusType.Complete
            Case "Errored"
                Return Miroria.WirelessChEmulator.DriverFunction.CommandStatusType.Errored
            Case "InProgress"
                Return Miroria.WirelessChEmulator.DriverFunction.CommandStatusType.InProgress
            Case "TimedOut"
                Return Miroria.WirelessChEmulator.DriverFunction.CommandStatusType.TimedOut
            Case Else
                ' The box is shown before the throw, so the user sees it even when the caller
                ' catches StringToEnumConversionException. Concatenating a Nothing argument gives
                ' empty text here rather than failing.
                MessageBox.Show("Unrecognized: " & sCmdStatus & vbCrLf & "APIConv")
                Throw New StringToEnumConversionException _
                ("The string: " & Chr(34) & sCmdStatus & Chr(34) & _
                " could not be converted to Miroria.WirelessChEmulator.DriverFunction.CommandStatusType")
        End Select
    End Function
#End Region

#Region "SuitePlayerStatus"

    ''' <summary>
    ''' Suite-level counterpart of PlayerStatusToString with an extra Mixed member. The four shared
    ''' words are identical in both, so the string alone does not reveal which enum it came from.
    ''' </summary>
    Public Shared Function SuitePlayerStatusToString(ByVal eCmdStatus As Miroria.WirelessChEmulator.SuiteEmulationStateType) As String
        Select Case eCmdStatus
            Case SuiteEmulationStateType.Playing
                Return "Playing"
            Case SuiteEmulationStateType.Paused
                Return "Paused"
            Case SuiteEmulationStateType.Stopped
                Return "Stopped"
            Case SuiteEmulationStateType.Indeterminate
                Return "Indeterminate"
            Case SuiteEmulationStateType.Mixed
                Return "Mixed"
            Case Else
                MessageBox.Show("Unrecognized: " & eCmdStatus.ToString & vbCrLf & "APIConv")
                Return "Unrecognized: " & eCmdStatus.ToString
        End Select
    End Function
    ''' <summary>
    ''' Accepts the five strings that SuitePlayerStatusToString returns; unlisted text shows the
    ''' message box and then throws.
    ''' </summary>
    Public Shared Function StringToSuitePlayerStatus(ByVal sCmdStatus As String) As Miroria.WirelessChEmulator.SuiteEmulationStateType
        Select Case sCmdStatus
            Case "Playing"
                Return SuiteEmulationStateType.Playing
            Case "Paused"
                Return SuiteEmulationStateType.Paused
            Case "Stopped"
                Return SuiteEmulationStateType.Stopped
            Case "Indeterminate"
                Return SuiteEmulationStateType.Indeterminate
            Case "Mixed"
                Return SuiteEmulationStateType.Mixed
            Case Else
                MessageBox.Show("Unrecognized: " & sCmdStatus & vbCrLf & "APIConv")
                Throw New StringToEnumConversionException _
                ("The string: " & Chr(34) & sCmdStatus & Chr(34) & _
                " could not be converted to Miroria.WirelessChEmulator.DriverFunction.CommandStatusType")
        End Select
    End Function
#End Region

#Region "PlayerStatus"

    ''' <summary>
    ''' Same words as the suite version, but without Mixed. A value outside the four cases shows the
    ''' box and returns "Unrecognized: " text.
    ''' </summary>
    Public Shared Function PlayerStatusToString(ByVal eCmdStatus As Miroria.WirelessChEmulator.EmulationStateType) As String
        Select Case eCmdStatus
            Case EmulationStateType.Playing
                Return "Playing"
            Case EmulationStateType.Paused
                Return "Paused"
            Case EmulationStateType.Stopped
                Return "Stopped"
            Case EmulationStateType.Indeterminate
                Return "Indeterminate"
            Case Else
                MessageBox.Show("Unrecognized: " & eCmdStatus.ToString & vbCrLf & "APIConv")
                Return "Unrecognized: " & eCmdStatus.ToString
        End Select
    End Function
    ''' <summary>
    ''' "Mixed" is not accepted here; it reaches Case Else, shows the box and throws.
    ''' </summary>
    Public Shared Function StringToPlayerStatus(ByVal sCmdStatus As String) As Miroria.WirelessChEmulator.EmulationStateType
        Select Case sCmdStatus
            Case "Playing"
                Return EmulationStateType.Playing
            Case "Paused"
                Return EmulationStateType.Paused
            Case "Stopped"
                Return EmulationStateType.Stopped
            Case "Indeterminate"
                Return EmulationStateType.Indeterminate
            Case Else
                MessageBox.Show("Unrecognized: " & sCmdStatus & vbCrLf & "APIConv")
                Throw New StringToEnumConversionException _
                ("The string: " & Chr(34) & sCmdStatus & Chr(34) & _
                " could not be converted to Miroria.WirelessChEmulator.DriverFunction.CommandStatusType")
        End Select
    End Function
#End Region

#Region "SuiteConnectionStateType"
    ''' <summary>
    ''' The strings equal the member names of SuiteConnectionStateType exactly.
    ''' </summary>
    Public Shared Function SuiteConnectionStateToString(ByVal eCmdState As Miroria.WirelessChEmulator.SuiteConnectionStateType) As String
        Select Case eCmdState
            Case SuiteConnectionStateType.AllConnected
                Return "AllConnected"
            Case SuiteConnectionStateType.AllDisconnected
                Return "AllDisconnected"
            Case SuiteConnectionStateType.Indeterminate
                Return "Indeterminate"
            Case SuiteConnectionStateType.Mixed
                Return "Mixed"
            Case Else
                MessageBox.Show("Unrecognized: " & eCmdState.ToString & vbCrLf & "APIConv")
                Return "Unrecognized: " & eCmdState.ToString
        End Select
    End Function
    ''' <summary>
    ''' Accepts the four strings produced by SuiteConnectionStateToString and nothing else.
    ''' </summary>
    Public Shared Function StringToSuiteConnectionState(ByVal sCmdState As String) As Miroria.WirelessChEmulator.SuiteConnectionStateType
        Select Case sCmdState
            Case "AllConnected"
                Return SuiteConnectionStateType.AllConnected
            Case "AllDisconnected"
                Return SuiteConnectionStateType.AllDisconnected
            Case "Indeterminate"
                Return SuiteConnectionStateType.Indeterminate
            Case "Mixed"
                Return SuiteConnectionStateType.Mixed
            Case Else
                ' sCmdState.ToString is called before the throw, so a Nothing argument raises
                ' NullReferenceException here instead of StringToEnumConversionException.
                MessageBox.Show("Unrecognized: " & sCmdState.ToString & vbCrLf & "APIConv")
                Throw New StringToEnumConversionException _
                ("The string: " & Chr(34) & sCmdState & Chr(34) & _
                " could not be converted to Miroria.WirelessChEmulator.SuiteConnectionStateType")
        End Select
    End Function
#End Region

#Region "ChanInputType"
    ''' <summary>
    ''' Collapses the numbered outputs to a connector kind: both IF outputs give "IF" and both RF
    ''' outputs give "RF". The mapping is many-to-one, so the output number cannot be recovered from
    ''' the result.
    ''' </summary>
    Public Shared Function ChannelOutputSinkToString(ByVal eChSource As Miroria.WirelessChEmulator.ChanOutputSinkType) As String
        Select Case eChSource
            Case ChanOutputSinkType.IFOutput1, ChanOutputSinkType.IFOutput2
                Return "IF"
            Case ChanOutputSinkType.RFOutput1, ChanOutputSinkType.RFOutput2
                Return "RF"
            Case Else
                MessageBox.Show("Unrecognized: " & eChSource.ToString & vbCrLf & "APIConv")
                Return "Unrecognized: " & eChSource.ToString
        End Select
    End Function

    ''' <summary>
    ''' Same collapse for the input side: IFInput1 and IFInput2 both become "IF", and RFInput1 and
    ''' RFInput2 both become "RF".
    ''' </summary>
    Public Shared Function ChannelInputSourceToString(ByVal eChSource As Miroria.WirelessChEmulator.ChanInputSourceType) As String
        Select Case eChSource
            Case ChanInputSourceType.IFInput1, ChanInputSourceType.IFInput2
                Return "IF"
            Case ChanInputSourceType.RFInput1, ChanInputSourceType.RFInput2
                Return "RF"
            Case Else
                MessageBox.Show("Unrecognized: " & eChSource.ToString & vbCrLf & "APIConv")
                Return "Unrecognized: " & eChSource.ToString
        End Select
    End Function

#End Region

#Region "SuiteDEEPlayMode, (SuitPlayer Play Mode)"

    ''' <summary>
    ''' Reports the suite-wide play mode, including the Indeterminate and Mixed states, as text
    ''' equal to the member names.
    ''' </summary>
    Public Shared Function SuiteDEEPlayModeToString(ByVal eCmdPlayerMode As Miroria.WirelessChEmulator.SuiteDEEPlayModeType) As String
        Select Case eCmdPlayerMode
            Case SuiteDEEPlayModeType.AllPlayOnce
                Return "AllPlayOnce"
            Case SuiteDEEPlayModeType.AllWrapAround
                Return "AllWrapAround"
            Case SuiteDEEPlayModeType.Indeterminate
                Return "Indeterminate"
            Case SuiteDEEPlayModeType.Mixed
                Return "Mixed"
            Case Else
                MessageBox.Show("Unrecognized: " & eCmdPlayerMode.ToString & vbCrLf & "APIConv")
                Return "Unrecognized: " & eCmdPlayerMode.ToString
        End Select
    End Function

    ''' <summary>
    ''' Returns the per-player DEEPlayModeType rather than SuiteDEEPlayModeType. "AllPlayOnce" maps
    ''' to PlayOnce and "AllWrapAround" maps to WrapAround, so the result type differs from the
    ''' forward function's parameter type.
    ''' </summary>
    Public Shared Function StringToSuiteDEEPlayMode(ByVal sCmdPlayerMode As String) As Miroria.WirelessChEmulator.DEEPlayModeType
        Select Case sCmdPlayerMode
            Case "AllPlayOnce"
                Return DEEPlayModeType.PlayOnce
            Case "AllWrapAround"
                Return DEEPlayModeType.WrapAround
            Case "Indeterminate"
                ' "Indeterminate" is a recognized string but cannot be converted to a settable
                ' mode. It throws at once, with no message box and with a message that differs
                ' from Case Else.
                Throw New StringToEnumConversionException _
                ("The string: " & Chr(34) & sCmdPlayerMode & Chr(34) & _
                " is not a valid state to set, you can only set to PlayOnce or WrapAround")

            ' "Mixed" follows the same path as "Indeterminate": recognized, but rejected with the
            ' same message.
            Case "Mixed"
                Throw New StringToEnumConversionException _
                ("The string: " & Chr(34) & sCmdPlayerMode & Chr(34) & _
                " is not a valid state to set, you can only set to PlayOnce or WrapAround")
            Case Else
                ' Only text matching none of the four strings reaches this branch. A Nothing
                ' argument raises NullReferenceException at the ToString call, before the box is
                ' shown.
                MessageBox.Show("Unrecognized: " & sCmdPlayerMode.ToString & vbCrLf & "APIConv")
                Throw New StringToEnumConversionException _
                ("The string: " & Chr(34) & sCmdPlayerMode & Chr(34) & _
                " could not be converted to Miroria.WirelessChEmulator.SuiteConnectionStateType")
        End Select
    End Function
#End Region

#Region "SuiteCorrelType"
    ''' <summary>
    ''' Like CorrChansModeToString, this reads its text from APIList by position, using
    ''' SuiteCorrTypeList: index 0 for Auto and index 1 for Custom.
    ''' </summary>
    Public Shared Function SuiteCorrelationTypeToString(ByVal eSuiteCorrMode As Miroria.WirelessChEmulator.SuiteCorrelType) As String
        Select Case eSuiteCorrMode
            Case SuiteCorrelType.Auto
                Return APIList.SuiteCorrTypeList()(0)
            Case SuiteCorrelType.Custom
                Return APIList.SuiteCorrTypeList()(1)
            Case Else
                MessageBox.Show("Unrecognized: " & eSuiteCorrMode.ToString & vbCrLf & "APIConv")
                Return "Unrecognized: " & eSuiteCorrMode.ToString
        End Select
    End Function
    ''' <summary>
    ''' Case expressions call SuiteCorrTypeList each time they are tested. A Nothing argument fails
    ''' at sSuiteCorrMode.ToString in Case Else, before the box is shown.
    ''' </summary>
    Public Shared Function StringToSuiteCorrelationType(ByVal sSuiteCorrMode As String) As Miroria.WirelessChEmulator.SuiteCorrelType
        Select Case sSuiteCorrMode
            Case APIList.SuiteCorrTypeList()(0)
                Return SuiteCorrelType.Auto
            Case APIList.SuiteCorrTypeList()(1)
                Return SuiteCorrelType.Custom
            Case Else
                MessageBox.Show("Unrecognized: " & sSuiteCorrMode.ToString & vbCrLf & "APIConv")
                Throw New StringToEnumConversionException _
                ("The string: " & Chr(34) & sSuiteCorrMode & Chr(34) & _
                " could not be converted to Miroria.WirelessChEmulator.SuiteConnectionStateType")
        End Select
    End Function

    ''' <summary>
    ''' Reuses CorrChansModeList, so Transmit shows the same text as CorrModeType.MuTx and Power the
    ''' same as SigmaTx. Editing that list changes the text of both enums.
    ''' </summary>
    Public Shared Function SuiteCorrelationModeToString(ByVal eSuiteCorrType As Miroria.WirelessChEmulator.SuiteCorrelMode) As String
        Select Case eSuiteCorrType
            Case SuiteCorrelMode.Transmit
                Return APIList.CorrChansModeList()(0)
            Case SuiteCorrelMode.Power
                Return APIList.CorrChansModeList()(1)
            Case Else
                MessageBox.Show("Unrecognized: " & eSuiteCorrType.ToString & vbCrLf & "APIConv")
                Return "Unrecognized: " & eSuiteCorrType.ToString
        End Select
    End Function
    ''' <summary>
    ''' Because the text is shared with StringToCorrChansMode, the same input string is valid for
    ''' both enums; the caller's choice of function decides which enum it becomes.
    ''' </summary>
    Public Shared Function StringToSuiteCorrelationMode(ByVal sSuiteCorrType As String) As Miroria.WirelessChEmulator.SuiteCorrelMode
        Select Case sSuiteCorrType
            Case APIList.CorrChansModeList()(0)
                Return SuiteCorrelMode.Transmit
            Case APIList.CorrChansModeList()(1)
                Return SuiteCorrelMode.Power
            Case Else
                MessageBox.Show("Unrecognized: " & sSuiteCorrType.ToString & vbCrLf & "APIConv")
                Throw New StringToEnumConversionException _
                ("The string: " & Chr(34) & sSuiteCorrType & Chr(34) & _
                " could not be converted to Miroria.WirelessChEmulator.SuiteConnectionStateType")
        End Select
    End Function
#End Region

#Region "Suite Correlation Matrix"
    ''' <summary>
    ''' Joins the values into one underscore-separated string, formatting each with the format
    ''' string that APIConst returns for "SuiteCorrCoefMatrix" and with the current culture. The
    ''' underscore cannot clash with a minus sign or a decimal separator inside a number.
    ''' </summary>
    Public Shared Function SuiteCorrCoefMatrixToString(ByVal dCorrCoefMatrix() As Double) As String
        Dim i As Integer
        Dim sResult As String = String.Empty
        ' When the array is Nothing, no Return runs, so the function returns Nothing, the default
        ' for String.
        If dCorrCoefMatrix IsNot Nothing Then
            ' sResult starts as an empty string, so the
            ' first pass yields "_" followed by the first value.
            For i = 0 To dCorrCoefMatrix.Length - 1 'For each value in the array
                'Append this value to the string, separated by an underscore
                sResult = sResult & "_" & _
                dCorrCoefMatrix(i).ToString(APIConst.GetFormatString("SuiteCorrCoefMatrix"))
            Next
            ' TrimStart removes the leading separator. With two values formatted as a and b,
            ' sResult grows from "_a" to "_a_b" and is returned as "a_b". An empty array skips the
            ' loop and returns an empty string.
            Return sResult.TrimStart("_"c)
        End If
    End Function

    ''' <summary>
    ''' Inverse of SuiteCorrCoefMatrixToString: the result has one element per underscore-separated
    ''' piece. A Nothing argument throws NullReferenceException at Split.
    ''' </summary>
    Public Shared Function StringToSuiteCorrCoefMatrix(ByVal sCorrCoefMatrix As String) As Double()
        Dim i As Integer
        Dim sValues() As String

        'Return a string Array of each number underscore delimited
        sValues = sCorrCoefMatrix.Split("_"c)
        'Recreate the array
        Dim dResult(sValues.Length - 1) As Double

        'Get each value
        For i = 0 To sValues.Length - 1
            ' CDbl parses with the current culture, matching the forward function only when both
            ' run under the same culture. With "." as the decimal separator, "0.5_-0.25" becomes
            ' {0.5, -0.25}. An empty piece, from "", "1__2" or a trailing "_", throws
            ' InvalidCastException, so the "" produced for an empty array does not convert back.
            dResult(i) = CDbl(sValues(i))
        Next
        ' The array is new on each call, sized from the pieces of the input, so callers may keep
        ' or change it freely.
        Return dResult
    End Function
#End Region


#Region "Boolean"
    ''' <summary>
    ''' Boolean.ToString returns "True" or "False" regardless of the current culture.
    ''' </summary>
    Public Shared Function BoolToString(ByVal bValue As Boolean) As String
        Return bValue.ToString
    End Function
#End Region
End Class
