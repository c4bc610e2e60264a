' Wraps the emulator suite object behind string-keyed properties, so user interface code can read
' and write suite, unit, connection, correlation, channel, path and interferer settings as
' formatted text. Each accessor turns a unit number of -1 into UnitNum and locks m_API. It then
' dispatches on the parameter ID and converts between display units (MHz, DelayUnit, VelocityUnit)
' and library units. Failures are reported rather than thrown and clear WasValid. Matching
' Get...ParameterRanges methods return library ranges in the same display units for
' CheckParameterRange. Remembered path delays and per-channel interferer helpers let delay modes
' restore earlier values, and library coupled-parameter events become user messages.
Imports Miroria.WirelessChEmulator.Framework

''' -----------------------------------------------------------------------------
''' Project	 : SR5500
''' Class	 : SR5500.APIInterface
''' 
''' -----------------------------------------------------------------------------
''' <summary>
'''		This class is used to access the SR5500 Fader parameters.
'''		This class was written by consolidating the code previously used to 
'''		access parameters throughout the application, into a central 
'''		location.  To maintain compatibility with the way code was 
'''		referencing parameters, as well as to simplify the use of this 
'''		class, redundant indexing has been made the responsibility of 
'''		this class and no longer exists in the code that accesses it.
'''		Here are some examples:<ul>
'''		<li>Old:	Fader.m_udtUnit(iUnitNum).Channel(iChanIndex).ChanInputLevel = Value</li>
'''		<li>New:	set_Parameter("ChanSetInputLevel", iUnitNum, iChanIndex) = Value</li>
'''		<li>Old:	Value = Fader.m_udtUnit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayOscFreq</li>
'''		<li>New:	Value = get_Parameter("PathDelayFreq", iUnitNum, iChanIndex, iPathIndex)</li></ul>
'''		<br>This class allows the programmer to specify both the unit number
'''		and the channel index when setting parameters.  This means that the
'''		code lines above can be changed to the the following:</br>
'''		<ul>
'''		<li>New:	set_Parameter("ChanSetInputLevel", , iChanIndex) = Value</li>
'''		<li>New:	Value = get_Parameter("PathDelayFreq", ,iChanIndex, iPathIndex)</li>
'''		</ul>
'''		Optionally specifying the iUnitNum and/or iChanIndex as well as the
'''		path index, if the iUnitNum and or iChanIndex parameters are not 
'''		specified, the value set as the CurrentUnitNum and / or CurrentChanIndex
'''		property of the class are used.
'''
'''		The parameter accessing functions are all of the form 
'''		Parameter.ParamName(iUnitNum, iChanIndex) where both indexing 
'''		parameters are optional, and can be omitted only to the right.  For 
'''		example if the parameter applies to both unit and channel index, 
'''		then both can be specified.  If the parameters applies only to the 
'''		unit number omit the Channel Index parameter.  It is not permitted 
'''		to specify the Channel select to omit the Unit parameter.
'''		<br>Parameter Access functions limit the input values so that only 
'''		the current parameter values can be set.</br>
'''		<br>When parameters are coupled, and parameter changes on one of the 
'''		units, the other coupled parameters are automatically changed, so 
'''		that the units remain coupled.  An example of this would be two 
'''		channels, who's base frequencies are differing by a small ammount, 
'''		instead of being exactly the same.  If these two channels are being 
'''		coupled as an upconversion or downconversion channel, then changing 
'''		the base frequency of one will automatically change the frequency of 
'''		the other channel so that it remains within the specified range of 
'''		the first channel.</br>
''' </summary>
''' -----------------------------------------------------------------------------
Public Class APIInterface
	''' <summary>
	''' Remembered delay settings for one path, in seconds as written to the library. SlidingDelay
	''' and SlidingDelayAmpl are the centre and half-span last set through PathDelayMin or
	''' PathDelayMax. FixedDelay is the value last set through PathDelayValue. Setting PathDelayMode
	''' copies the values for the chosen mode back into the path.
	''' </summary>
	Private Structure DelayStruct
		Dim SlidingDelay As Double
		Dim SlidingDelayAmpl As Double
		Dim FixedDelay As Double
	End Structure

	''' <summary>
	''' Path array for one channel; ResetAsNew and ResetToDefault size it to 24 paths (0 to 23) on
	''' channel 0 and 12 paths (0 to 11) on channel 1, zeroing every entry.
	''' </summary>
	Private Structure DelayPathStruct
		Dim Path() As DelayStruct
	End Structure

	''' <summary>
	''' Channel array for one unit, sized to channels 0 and 1 by the reset methods; m_DelayVals
	''' holds one of these per unit, indexed m_DelayVals(unit).Chan(channel).Path(path).
	''' </summary>
	Private Structure DelayChanStruct
		Dim Chan() As DelayPathStruct
	End Structure

	''' <summary>
	''' When True, DisableParamDownload and EnableParamDownload return at once without contacting
	''' any unit.
	''' </summary>
	Private m_Debug_bIgnorDisableEnableParamDownload As Boolean = False
	Private m_API As Miroria.WirelessChEmulator.SR5500Suite
	''' <summary>
	''' Unit used whenever an accessor is given the default -1; read and written only through
	''' UnitNum, so the reader-writer lock guards every access.
	''' </summary>
	Private m_iUnitNum As Integer = 0
	''' <summary>
	''' One entry per unit, m_iMaxNumOfUnits + 1 in all; the inner arrays are created by ResetAsNew,
	''' so no delay can be remembered before a reset has run.
	''' </summary>
	Private m_DelayVals() As DelayChanStruct
	''' <summary>
	''' Display unit for delays. The ConvDelay functions recognise us, km, mi, m and ft, and treat
	''' microseconds (library seconds times 1e6) as the common unit.
	''' </summary>
	Private m_sDelayUnit As String = "us"
	''' <summary>
	''' Display unit for velocities. The ConvToVelocity functions recognise km/h, mi/h, m/s and
	''' ft/s, with km/h as the library-side unit.
	''' </summary>
	Private m_sVelocityUnit As String = "km/h"
	''' <summary>
	''' Interferer helper objects indexed (channel, unit). They keep the power-unit choice, bit rate
	''' and the C/N0 or Eb/N0 values on this side, while C/I itself lives in the library.
	''' </summary>
	Private m_Interf(,) As clsInterferer
	''' <summary>
	''' Birth-death initial delay and delay resolution, one slot per channel index and shared by all
	''' units; ChannelParameter only stores and returns them.
	''' </summary>
	Private m_dInitDelay() As Double = {0, 0}
	Private m_dDelayRes() As Double = {0, 0}
	''' <summary>
	''' Set True by every parameter setter on entry, even when the set is then rejected; only code
	''' outside the class clears it, through IsDirty.
	''' </summary>
	Private m_bIsDirty As Boolean = False
	''' <summary>
	''' ID most recently passed to a setter; Handle_OnCoupledParamChange reads it to decide whether
	''' a Doppler change came from a carrier-frequency set.
	''' </summary>
	Private m_sCurrParm As String
	''' <summary>
	''' Each accessor sets this True on entry and False in its error handlers. Errors are reported
	''' rather than rethrown, so callers test WasValid after a get or set.
	''' </summary>
	Private m_bWasValid As Boolean
	''' <summary>
	''' One-shot switch: when True, the next unit coupled-parameter event is dropped and the switch
	''' is cleared again by the handler.
	''' </summary>
	Friend m_localAPI_IgnoreCoupledParamMessage As Boolean = False
	''' <summary>
	''' Highest unit index rather than a count, so units 0 to 3 are created and all per-unit arrays
	''' hold four entries.
	''' </summary>
	Private m_iMaxNumOfUnits As Integer = 3
	''' <summary>
	''' Highest channel index per unit, so m_Interf has channel slots 0 and 1.
	''' </summary>
	Private m_iMaxNumOfChannelsPerUnit As Integer = 1
	Private dDebug(5) As Double
	''' <summary>
	''' Holds channel configuration and channel save/restore; the UnitNum setter keeps its
	''' CurrentUnitNumber equal to this class's current unit.
	''' </summary>
	Private WithEvents m_HardwareManager As clsHardwareManager


#Region " Public Interface "
	''' <summary>
	''' Builds its own suite with units 0 to m_iMaxNumOfUnits and subscribes to the suite event and
	''' to each unit's coupled-parameter event. The units must exist before ResetAsNew, which reads
	''' m_API.Unit for every index. The hardware manager is created last and receives this instance
	''' with its arrays already in place.
	''' </summary>
	Public Sub New()
		ReDim m_DelayVals(m_iMaxNumOfUnits)
		m_API = New Miroria.WirelessChEmulator.SR5500Suite
		AddHandler m_API.OnCoupledParamChange, AddressOf Handle_OnSuiteCoupledParamChange

		For i As Integer = 0 To m_iMaxNumOfUnits
			m_API.AddUnit()
			AddHandler m_API.Unit(i).OnCoupledParamChange, AddressOf Handle_OnCoupledParamChange
		Next

		ReDim m_Interf(m_iMaxNumOfChannelsPerUnit, m_iMaxNumOfUnits)
		ResetAsNew()

		m_HardwareManager = New clsHardwareManager(m_API, Me)
	End Sub

	''' <summary>
	''' Adopts an existing suite and hardware manager. No units are added and no coupled-parameter
	''' handlers are attached, so objAPI must already hold units 0 to 3 for ResetAsNew to succeed.
	''' This instance then shows no coupled-parameter messages for that suite.
	''' </summary>
	Public Sub New(ByVal objAPI As Miroria.WirelessChEmulator.SR5500Suite, ByVal objHardwareManager As clsHardwareManager)
		ReDim m_DelayVals(m_iMaxNumOfUnits)
		m_API = objAPI

		ReDim m_Interf(m_iMaxNumOfChannelsPerUnit, m_iMaxNumOfUnits)
		ResetAsNew()

		m_HardwareManager = objHardwareManager
	End Sub

	''' <summary>
	''' Fader and API return the same suite object held in m_API.
	''' </summary>
	Public ReadOnly Property Fader() As Miroria.WirelessChEmulator.SR5500Suite
		Get
			Return m_API
		End Get
	End Property

	Public ReadOnly Property API() As Miroria.WirelessChEmulator.SR5500Suite
		Get
			Return m_API
		End Get
	End Property

	Public ReadOnly Property HardwareManager() As clsHardwareManager
		Get
			Return m_HardwareManager
		End Get
	End Property

	Public Property Debug_bIgnorDisableEnableParamDownload() As Boolean
		Get
			Return m_Debug_bIgnorDisableEnableParamDownload
		End Get
		Set(ByVal Value As Boolean)
			m_Debug_bIgnorDisableEnableParamDownload = Value
		End Set
	End Property

	Public Property DelayUnit() As String
		Get
			Return m_sDelayUnit
		End Get
		Set(ByVal Value As String)
			m_sDelayUnit = Value
		End Set
	End Property

	Public Property VelocityUnit() As String
		Get
			Return m_sVelocityUnit
		End Get
		Set(ByVal Value As String)
			m_sVelocityUnit = Value
		End Set
	End Property

	Private UnitNum_ReadWriteLock As New System.Threading.ReaderWriterLock
	''' <summary>
	''' Reads take a shared lock and writes an exclusive one; -1 means wait without timeout. The
	''' setter passes the value to the hardware manager inside the same write lock, so a reader of
	''' UnitNum cannot see the new value before the manager has been given it.
	''' </summary>
	Public Property UnitNum() As Integer
		Get
			UnitNum_ReadWriteLock.AcquireReaderLock(-1)
			Try
				Return m_iUnitNum
			Finally
				UnitNum_ReadWriteLock.ReleaseReaderLock()
			End Try
		End Get
		Set(ByVal Value As Integer)
			UnitNum_ReadWriteLock.AcquireWriterLock(-1)
			Try
				m_iUnitNum = Value
				m_HardwareManager.CurrentUnitNumber = Value
			Finally
				UnitNum_ReadWriteLock.ReleaseWriterLock()
			End Try
		End Set
	End Property

	' property to add the possibility testing from outside class 
	Public Property WasValid() As Boolean
		Get
			Return m_bWasValid
		End Get
		Set(ByVal Value As Boolean)
			m_bWasValid = Value
		End Set
	End Property

	Public ReadOnly Property CurrentParameter() As String
		Get
			Return m_sCurrParm
		End Get
	End Property

	Public Property IsDirty() As Boolean
		Get
			Return m_bIsDirty
		End Get
		Set(ByVal Value As Boolean)
			m_bIsDirty = Value
		End Set
	End Property

	''' <summary>
	''' Default indexed property; the index order is channel first, then unit, matching the layout
	''' of m_Interf.
	''' </summary>
	Default Public ReadOnly Property Interferer(ByVal iChanIndex As Integer, ByVal iUnitNum As Integer) As clsInterferer
		Get
			Return m_Interf(iChanIndex, iUnitNum)
		End Get
	End Property

	''' <summary>
	''' For every unit, clears the remembered delays (ReDim zeroes them) and replaces both
	''' interferer helpers with new instances bound to that unit's library object. Helpers obtained
	''' earlier through Interferer are no longer the ones this class uses.
	''' </summary>
	Public Sub ResetAsNew()
		For unitDex As Integer = 0 To m_iMaxNumOfUnits
			ReDim m_DelayVals(unitDex).Chan(1)
			ReDim m_DelayVals(unitDex).Chan(0).Path(23)
			ReDim m_DelayVals(unitDex).Chan(1).Path(11)

			m_Interf(0, unitDex) = New clsInterferer(m_API.Unit(unitDex), 0, unitDex)
			m_Interf(1, unitDex) = New clsInterferer(m_API.Unit(unitDex), 1, unitDex)
		Next
	End Sub

	''' <summary>
	''' Single-unit form of ResetAsNew; iUnitNum must lie in 0 to m_iMaxNumOfUnits, since it indexes
	''' m_DelayVals and m_Interf directly.
	''' </summary>
	Public Sub ResetAsNew(ByVal iUnitNum As Integer)
		ReDim m_DelayVals(iUnitNum).Chan(1)
		ReDim m_DelayVals(iUnitNum).Chan(0).Path(23)
		ReDim m_DelayVals(iUnitNum).Chan(1).Path(11)

		m_Interf(0, iUnitNum) = New clsInterferer(m_API.Unit(iUnitNum), 0, iUnitNum)
		m_Interf(1, iUnitNum) = New clsInterferer(m_API.Unit(iUnitNum), 1, iUnitNum)
	End Sub

	''' <summary>
	''' Clears the remembered delays like ResetAsNew, but keeps the existing interferer helpers and
	''' calls their Reset with the unit. References obtained through Interferer stay the same
	''' objects.
	''' </summary>
	Public Sub ResetToDefault()
		For unitDex As Integer = 0 To m_iMaxNumOfUnits
			ReDim m_DelayVals(unitDex).Chan(1)
			ReDim m_DelayVals(unitDex).Chan(0).Path(23)
			ReDim m_DelayVals(unitDex).Chan(1).Path(11)

			m_Interf(0, unitDex).Reset(m_API.Unit(unitDex))
			m_Interf(1, unitDex).Reset(m_API.Unit(unitDex))
		Next
	End Sub

	''' <summary>
	''' Single-unit form; the FaderChanConfig setter calls it right after changing that unit's
	''' channel configuration.
	''' </summary>
	Public Sub ResetToDefault(ByVal iUnitNum As Integer)
		ReDim m_DelayVals(iUnitNum).Chan(1)
		ReDim m_DelayVals(iUnitNum).Chan(0).Path(23)
		ReDim m_DelayVals(iUnitNum).Chan(1).Path(11)

		m_Interf(0, iUnitNum).Reset(m_API.Unit(iUnitNum))
		m_Interf(1, iUnitNum).Reset(m_API.Unit(iUnitNum))
	End Sub

	''' <summary>
	''' Copies each RangeContainer in rngList into parallel minVals and maxVals arrays of the same
	''' length, replacing whatever the caller passed. A null or empty list throws
	''' ApplicationException; the callers catch it, so their arrays stay unchanged. Only sParamID
	''' PathFadingDoppVel triggers a conversion, from library km/h to VelocityUnit: with m/s, a
	''' range of 0 to 360 becomes 0 to 100. The function otherwise always returns True.
	''' </summary>
	Private Function convParameterRanges(ByVal rngList As ArrayList, ByRef minVals() As Double, ByRef maxVals() As Double, Optional ByVal sParamID As String = "") As Boolean
		Dim rngContainer As RangeContainer			' Define the container that hold the min and max values.
		Dim iCount As Integer

		If rngList Is Nothing Then
			Throw New ApplicationException("APIInterface.convParameterRanges: Range list was Null.  The parameter ranges could not be determined.")
		ElseIf rngList.Count = 0 Then
			Throw New ApplicationException("APIInterface.convParameterRanges: Range list was empty.  The parameter ranges could not be determined.")
		End If
		ReDim maxVals(rngList.Count - 1)					' reallocte the maximum value array.
		ReDim minVals(rngList.Count - 1)					' reallocate the minimum value array.


		For iCount = 0 To rngList.Count - 1						'  The array is 0 based so take the count and subtract one.
			rngContainer = CType(rngList.Item(iCount), RangeContainer)		' Load the range container with the current value.

			'  Check to see if this is a velocity function.  If it is you need to change the values.
			If sParamID = "PathFadingDoppVel" Then
				maxVals(iCount) = ConvToVelocityNonStd(CDbl(rngContainer.MaxVal))			' Convert the maximum value to the proper form.
				minVals(iCount) = ConvToVelocityNonStd(CDbl(rngContainer.MinVal))			' Convert the minimum value to the proper form.
			Else
				maxVals(iCount) = CDbl(rngContainer.MaxVal)					' Take the current maximum value and load it into the array.
				minVals(iCount) = CDbl(rngContainer.MinVal)					' Take the current minimum value and load it into the array.
			End If
		Next
		Return True
	End Function

	''' <summary>
	''' Fills minVals and maxVals with the allowed ranges of an interferer parameter of channel
	''' iChanIndex, in display units. Non-numeric or unsupported IDs throw inside the lock and reach
	''' the catch, which reports them and leaves the arrays as passed, so callers must allow for
	''' Nothing. The lookup holds SyncLock on m_API, the same lock the accessors take.
	''' </summary>
	Public Sub GetInterfererParameterRanges(ByVal sParamID As String, ByVal iChanIndex As Integer, ByRef minVals() As Double, ByRef maxVals() As Double, Optional ByVal iUnitNum As Integer = -1)
		Dim rngList As ArrayList			' Define the collection that will hold the range values.

		If iUnitNum = -1 Then iUnitNum = UnitNum
		Try
			SyncLock m_API
				Select Case sParamID
					Case "InterfMode"
						Throw New ApplicationException("APIInterface.GetPathParameterRange: Parameter " & sParamID & " is not a numeric parameter.  GetPathParameterRange only supports numeric ranges.")
					Case "InterfAWGNBandWidth"
						' Library bandwidths are in Hz; the loop divides both bounds by 1e6, so
						' 1,250,000 Hz becomes 1.25, the MHz value InterferenceParameter returns.
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.RangeChecker.Range(RangeCheckType.CHAN_WBAWGN_BANDWIDTH)			'  get the range of bandwidths available
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.
						' Convert to MHz
						If Not minVals Is Nothing Then
							For i As Integer = 0 To minVals.GetUpperBound(0)
								minVals(i) = minVals(i) / 1000000
								maxVals(i) = maxVals(i) / 1000000
							Next
						End If
					Case "InterfCNRatio"
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.RangeChecker.Range(RangeCheckType.CHAN_WBAWGN_C_TO_I)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.
					Case "InterfReceiverBandWidth"
						' Receiver bandwidth is a channel property, so its range comes from the
						' channel range checker; it is scaled to MHz like the AWGN bandwidth.
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).RangeChecker.Range(RangeCheckType.CHAN_BANDWIDTH)			'  get the range of bandwidths available
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.
						' Convert to MHz
						If Not minVals Is Nothing Then
							For i As Integer = 0 To minVals.GetUpperBound(0)
								minVals(i) = minVals(i) / 1000000
								maxVals(i) = maxVals(i) / 1000000
							Next
						End If
					Case "InterfPowerUnits"
						Throw New ApplicationException("APIInterface.GetPathParameterRange: Parameter " & sParamID & " is not a numeric parameter.  GetPathParameterRange only supports numeric ranges.")
					Case "InterfCN0Ratio"
						Throw New ApplicationException("APIInterface.GetPathParameterRange: Parameter " & sParamID & " is currently not supported in GetPathParameterRange.")
					Case "InterfEBN0Ratio"
						Throw New ApplicationException("APIInterface.GetPathParameterRange: Parameter " & sParamID & " is currently not supported in GetPathParameterRange.")
					Case "InterfBitRate"
						Throw New ApplicationException("APIInterface.GetPathParameterRange: Parameter " & sParamID & " is currently not supported in GetPathParameterRange.")

					Case Else
						Throw New ApplicationException("APIInterface.GetPathParameterRange:  Unrecognized ParamID='" & sParamID & "'")
				End Select  ' iParamID
			End SyncLock
		Catch ex As Exception
			Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, True, ex.ToString, "")
		End Try
	End Sub

	''' <summary>
	''' Channel counterpart of GetInterfererParameterRanges. It selects the library range type for
	''' sParamID, converts it through convParameterRanges and scales frequencies to MHz. Errors are
	''' reported and swallowed, so the arrays may still be Nothing afterwards;
	''' Handle_OnCoupledParamChange checks for that.
	''' </summary>
	Public Sub GetChannelParameterRanges(ByVal sParamID As String, ByVal iChanIndex As Integer, ByRef minVals() As Double, ByRef maxVals() As Double, Optional ByVal iUnitNum As Integer = -1)
		Dim rngList As ArrayList			' Define the collection that will hold the range values.

		If iUnitNum = -1 Then iUnitNum = UnitNum
		Try
			SyncLock m_API
				Select Case sParamID
					Case "ChanBDActiveBins"
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).RangeChecker.Range(RangeCheckType.CHAN_NUM_ACTIVE_BINS)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.
					Case "ChanBDStateDuration"
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).RangeChecker.Range(RangeCheckType.CHAN_DELAY_STATE_DUR)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.
					Case "ChanCarrierFreq"
						' Carrier range comes back in Hz; each element of both arrays is divided
						' by 1e6, so a 2,400,000,000 Hz bound reads 2400, the MHz unit
						' ChannelParameter uses for ChanCarrierFreq.
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).RangeChecker.Range(RangeCheckType.CHAN_CARRIER_FREQ)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.

						' Convert to MHz
						If Not minVals Is Nothing Then
							For i As Integer = 0 To minVals.GetUpperBound(0)
								minVals(i) = minVals(i) / 1000000
							Next
						End If
						If Not maxVals Is Nothing Then
							For i As Integer = 0 To maxVals.GetUpperBound(0)
								maxVals(i) = maxVals(i) / 1000000
							Next
						End If

					Case "ChanIFFreq"
						' IF centre frequency bounds get the same Hz-to-MHz scaling as the carrier
						' range, matching the ChanIFFreq getter.
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).RangeChecker.Range(RangeCheckType.CHAN_IF_CENTER_FREQ)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.

						' Convert to MHz
						If Not minVals Is Nothing Then
							For i As Integer = 0 To minVals.GetUpperBound(0)
								minVals(i) = minVals(i) / 1000000
							Next
						End If
						If Not maxVals Is Nothing Then
							For i As Integer = 0 To maxVals.GetUpperBound(0)
								maxVals(i) = maxVals(i) / 1000000
							Next
						End If

					Case "ChanMobileVelocity"
						Throw New ApplicationException("APIInterface.GetChannelParameterRange: Parameter " & sParamID & " is not supported by the Range Checker.")
					Case "ChanNumPaths"				'  get the range of paths allowed.
						Throw New ApplicationException("APIInterface.GetChannelParameterRange: Parameter " & sParamID & " is not supported by the Range Checker.")
					Case "ChanSetInputLevel"				'  get the range of input and output powers available.
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).RangeChecker.Range(RangeCheckType.CHAN_INPUT_LEVEL)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.
					Case "ChanSetOutputLevel"
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).RangeChecker.Range(RangeCheckType.CHAN_OUTPUT_LEVEL)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.
					Case "ChanMeasTrigThresh"				'  get the ranges for the trigger threshold.
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).RangeChecker.Range(RangeCheckType.CHAN_MEAS_TRIG_THRESHOLD)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.
					Case "ChanCableLoss"				'  get the cable loss ranges
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).RangeChecker.Range(RangeCheckType.CHAN_OUTPUT_LEVEL_OFFSET)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.
					Case "ChanReltPow"
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).RangeChecker.Range(RangeCheckType.CHAN_REL_PW_COMBINE)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.
					Case "ChanCrestFactor"
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).RangeChecker.Range(RangeCheckType.CHAN_CREST_FACTOR)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.
					Case "ChanDutyCycle"
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).RangeChecker.Range(RangeCheckType.CHAN_DUTY_CYCLE)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.

					Case Else
						Throw New ApplicationException("APIInterface.GetChannelParameterRange:  Unrecognized ParamID='" & sParamID & "'")
				End Select  ' iParamID
			End SyncLock
		Catch ex As Exception
			Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, True, ex.ToString, "")
		End Try
	End Sub

	''' <summary>
	''' Range lookup for path iPathIndex of channel iChanIndex. The delay IDs depend on the path's
	''' current DelayMode: PathDelayValue works only in fixed mode, and PathDelayMin and
	''' PathDelayMax only in sliding mode. Other modes throw and are reported. Delay bounds are
	''' scaled from seconds to microseconds and then into DelayUnit, adjusting only element 0.
	''' </summary>
	Public Sub GetPathParameterRanges(ByVal sParamID As String, ByVal iPathIndex As Integer, ByVal iChanIndex As Integer, ByRef minVals() As Double, ByRef maxVals() As Double, Optional ByVal iUnitNum As Integer = -1)
		Dim rngList As ArrayList			' Define the collection that will hold the range values.

		If iUnitNum = -1 Then iUnitNum = UnitNum
		Try
			SyncLock m_API
				Select Case sParamID
					Case "PathEnabled"
						Throw New ApplicationException("APIInterface.GetPathParameterRange: Parameter " & sParamID & " is not a numeric parameter.  GetPathParameterRange only supports numeric ranges.")
					Case "PathStatus"
						Throw New ApplicationException("APIInterface.GetPathParameterRange: Parameter " & sParamID & " is not supported by the Range Checker.")
					Case "PathFadingDoppFreq"
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).RangeChecker.Range(RangeCheckType.CHAN_FADING_DOPP_FREQ)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.
					Case "PathFadingDoppVel"
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).RangeChecker.Range(RangeCheckType.CHAN_FADING_DOPP_VELOCITY)
						' Passing the ID makes convParameterRanges convert both bounds from km/h
						' into VelocityUnit.
						convParameterRanges(rngList, minVals, maxVals, "PathFadingDoppVel")						'  convert the range values amd place them in the arrays.
					Case "PathPhaseShift"
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).RangeChecker.Range(RangeCheckType.CHAN_FADING_PHASE_SHIFT)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.
					Case "PathFreqShift"
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).RangeChecker.Range(RangeCheckType.CHAN_FADING_FREQ_SHIFT)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.
					Case "PathLOSAOA"
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).RangeChecker.Range(RangeCheckType.CHAN_LOS_ANGLE_OF_ARRIVAL)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.
					Case "PathLOSDoppler"
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).RangeChecker.Range(RangeCheckType.CHAN_LOS_DOPP_FREQ)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.
					Case "PathRicianK"
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).RangeChecker.Range(RangeCheckType.CHAN_RICIAN_K_FACTOR)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.
					Case "PathFadSpecShape"
						Throw New ApplicationException("APIInterface.GetPathParameterRange: Parameter " & sParamID & " is not a numeric parameter.  GetPathParameterRange only supports numeric ranges.")
					Case "PathDelayMode"
						Throw New ApplicationException("APIInterface.GetPathParameterRange: Parameter " & sParamID & " is not a numeric parameter.  GetPathParameterRange only supports numeric ranges.")
					Case "PathDelayValue"
						Select Case m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayMode
							Case Miroria.WirelessChEmulator.DelayModeType.FIXED_DELAY
								' The library delay range is in seconds. Multiplying by 1e6 gives
								' microseconds, and ConvDelayStdToNonStd converts to DelayUnit:
								' 0.0001 s becomes 100 us, or 30 when DelayUnit is km.
								convParameterRanges(m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).RangeChecker.Range(RangeCheckType.CHAN_PATH_DELAY_VALUE), minVals, maxVals)
								If Not minVals Is Nothing And Not maxVals Is Nothing Then
									minVals(0) = ConvDelayStdToNonStd(minVals(0) * 1000000)
									maxVals(0) = ConvDelayStdToNonStd(maxVals(0) * 1000000)
								End If
							Case Miroria.WirelessChEmulator.DelayModeType.SLIDING_DELAY
								Throw New ApplicationException("APIInterface.GetPathParameterRange: Parameter " & sParamID & " can not be accessed when the Delay Mode is Sliding Delay.")
							Case Miroria.WirelessChEmulator.DelayModeType.BIRTH_DEATH_DELAY
								Throw New ApplicationException("APIInterface.GetPathParameterRange: Parameter " & sParamID & " can not be accessed when the Delay Mode is Birth Death.")
						End Select
					Case "PathDelayMin"
						Select Case m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayMode
							Case Miroria.WirelessChEmulator.DelayModeType.FIXED_DELAY
								Throw New ApplicationException("APIInterface.GetPathParameterRange: Parameter " & sParamID & " can not be accessed when the Delay Mode is Fixed.")
							Case Miroria.WirelessChEmulator.DelayModeType.SLIDING_DELAY
								' The lower bound stays the library minimum. The upper bound
								' becomes the path's current maximum delay, average plus
								' amplitude, so a new minimum within the range cannot pass the
								' current maximum. A delay of 10 us with amplitude 4 us gives an
								' upper bound of 14 us.
								Dim dAverageDelay As Double = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).Delay * 1000000
								Dim dDelayOscAmpl As Double = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayOscAmpl * 1000000
								Dim dMinDelay As Double = dAverageDelay - dDelayOscAmpl
								Dim dMaxDelay As Double = dAverageDelay + dDelayOscAmpl
								convParameterRanges(m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).RangeChecker.Range(RangeCheckType.CHAN_PATH_DELAY_VALUE), minVals, maxVals)
								minVals(0) = ConvDelayStdToNonStd(minVals(0) * 1000000)
								maxVals(0) = ConvDelayStdToNonStd(dMaxDelay)
							Case Miroria.WirelessChEmulator.DelayModeType.BIRTH_DEATH_DELAY
								Throw New ApplicationException("APIInterface.GetPathParameterRange: Parameter " & sParamID & " can not be accessed when the Delay Mode is Fixed.")
						End Select
					Case "PathDelayMax"
						Select Case m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayMode
							Case Miroria.WirelessChEmulator.DelayModeType.FIXED_DELAY
								Throw New ApplicationException("APIInterface.GetPathParameterRange: Parameter " & sParamID & " can not be accessed when the Delay Mode is Fixed.")
							Case Miroria.WirelessChEmulator.DelayModeType.SLIDING_DELAY
								' Mirror of PathDelayMin: the upper bound stays the library
								' maximum and the lower bound becomes the current minimum delay,
								' average minus amplitude; 10 us and 4 us give a lower bound of 6
								' us.
								Dim dAverageDelay As Double = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).Delay * 1000000
								Dim dDelayOscAmpl As Double = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayOscAmpl * 1000000
								Dim dMinDelay As Double = dAverageDelay - dDelayOscAmpl
								Dim dMaxDelay As Double = dAverageDelay + dDelayOscAmpl
								convParameterRanges(m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).RangeChecker.Range(RangeCheckType.CHAN_PATH_DELAY_VALUE), minVals, maxVals)
								minVals(0) = ConvDelayStdToNonStd(dMinDelay)
								maxVals(0) = ConvDelayStdToNonStd(maxVals(0) * 1000000)

							Case Miroria.WirelessChEmulator.DelayModeType.BIRTH_DEATH_DELAY
								Throw New ApplicationException("APIInterface.GetPathParameterRange: Parameter " & sParamID & " can not be accessed when the Delay Mode is Fixed.")
						End Select
					Case "PathDelayFreq"
						' Delay oscillation frequency bounds pass through convParameterRanges
						' without any unit scaling.
						convParameterRanges(m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).RangeChecker.Range(RangeCheckType.CHAN_PATH_DELAY_FREQ), minVals, maxVals)
					Case "PathDelayPeriod"
						Throw New ApplicationException("APIInterface.GetPathParameterRange: Parameter " & sParamID & " is currently not supported in GetPathParameterRange.")
					Case "PathRelPathLoss"
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).RangeChecker.Range(RangeCheckType.CHAN_PATH_LOSS)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.
					Case "PathLNEnabled"
						Throw New ApplicationException("APIInterface.GetPathParameterRange: Parameter " & sParamID & " is not a numeric parameter.  GetPathParameterRange only supports numeric ranges.")
					Case "PathLNRate"
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).RangeChecker.Range(RangeCheckType.CHAN_LN_RATE)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.
					Case "PathLNStdDev"
						rngList = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).RangeChecker.Range(RangeCheckType.CHAN_LN_STANDARD_DEVIATION)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.

					Case Else
						Throw New ApplicationException("APIInterface.GetPathParameterRange:  Unrecognized ParamID='" & sParamID & "'")
				End Select  ' iParamID
			End SyncLock
		Catch ex As Exception
			Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, True, ex.ToString, "")
		End Try
	End Sub

	''' <summary>
	''' Correlation coefficient ranges. ChansCorCofVal reads the unit correlation range. The
	''' AWGNsCorCofValInstrument case is empty, and VB Select Case never falls through, so that ID
	''' leaves the arrays untouched. For SuiteCorrCoefMatrix, a library out-of-range error is shown
	''' in a message box with the element index and the first range, and the method returns without
	''' filling the arrays.
	''' </summary>
	Public Sub GetCorCofParameterRanges(ByVal sParamID As String, ByRef minVals() As Double, ByRef maxVals() As Double, Optional ByVal iUnitNum As Integer = -1)
		Dim rngList As ArrayList			' Define the collection that will hold the range values.
		Dim rngContainer As RangeContainer

		If iUnitNum = -1 Then iUnitNum = UnitNum
		Try
			SyncLock m_API
				Select Case sParamID
					Case "AWGNsCorCofValInstrument"
					Case "ChansCorCofVal"
						rngList = m_API.Unit(iUnitNum).Correlation.RangeChecker.Range(RangeCheckType.UNIT_CORR_COEFFS)
						convParameterRanges(rngList, minVals, maxVals)						'  convert the range values amd place them in the arrays.
					Case "SuiteCorrCoefMatrix"
						Dim dCorrCoefficient() As Double			' For the data types
						Dim dCorrCoffVector() As String

						' parse the string on the "," to get the array values
						dCorrCoffVector = sParamID.Split(","c)
						' create array to put them in for inputing to API
						ReDim dCorrCoefficient(dCorrCoffVector.Length - 1)
						For iElemDex As Integer = 0 To dCorrCoffVector.Length - 1
							dCorrCoefficient(iElemDex) = CDbl(dCorrCoffVector(iElemDex))
						Next
						Try
							' Get the range checking info from the API
							rngContainer = m_API.SuiteCorrelation.CorrRange(dCorrCoefficient)
						Catch ex As Miroria.WirelessChEmulator.Errors.ArrayElemOutOfRangeException
							Dim newexp As Miroria.WirelessChEmulator.Errors.ArrayElemOutOfRangeException
							newexp = CType(ex, Miroria.WirelessChEmulator.Errors.ArrayElemOutOfRangeException)
							MsgBox("An array element is out of range.  Index = " & newexp.ElemIndex.ToString & vbCrLf & _
								"MinVal=" & CDbl(CType(newexp.RangeArray(0), RangeContainer).MinVal).ToString("0.00") & vbCrLf & _
								"MaxVal=" & CDbl(CType(newexp.RangeArray(0), RangeContainer).MaxVal).ToString("0.00"))
							Exit Sub
						End Try
				End Select  ' iParamID
			End SyncLock
		Catch ex As Exception
			Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, True, ex.ToString, "")
		End Try
	End Sub

	''' <summary>
	''' Checks a suite correlation matrix against the library. It returns Nothing on success, with
	''' minVals and maxVals set to one-element arrays. On an out-of-range element it returns text
	''' whose fields end in the markers EndIndex, EndMinVal and EndMaxVal, so a caller can cut them
	''' out, and leaves the arrays unchanged. A null matrix shows a message and returns Nothing.
	''' </summary>
	Public Function GetSuiteParameterRanges(ByVal sParamID As String, _
			ByRef minVals() As Double, ByRef maxVals() As Double, _
			Optional ByVal dCorrCoefMatrix() As Double = Nothing) As String
		Dim sTmp As String = Nothing
		Dim rngContainer As RangeContainer
		Try
			SyncLock m_API
				Select Case sParamID
					Case "SuiteCorrCoefMatrix"

						If dCorrCoefMatrix Is Nothing Then
							MessageBox.Show("Correlation Coefficient matrix for tange checking is nothing" & vbCrLf & " For range cheking you have to first set up the Correlation Coefficient matrix")
							Exit Function
						End If

						Try
							' Get the range checking info from the API
							rngContainer = m_API.SuiteCorrelation.CorrRange(dCorrCoefMatrix)
						Catch ex As Miroria.WirelessChEmulator.Errors.ArrayElemOutOfRangeException
							' Exit Select skips the array assignments below, which would otherwise
							' read rngContainer after the failed call.
							If ex.RangeArray Is Nothing Then
								sTmp = "Empty Range Array: " & ex.Message
							Else
								sTmp = "Index=" & ex.ElemIndex.ToString & "EndIndex" & vbCrLf & _
									"MinVal=" & CDbl(CType(ex.RangeArray(0), RangeContainer).MinVal).ToString("0.00") & "EndMinVal" & vbCrLf & _
									"MaxVal=" & CDbl(CType(ex.RangeArray(0), RangeContainer).MaxVal).ToString("0.00") & "EndMaxVal"
							End If
							Exit Select
						Catch ex As Miroria.WirelessChEmulator.Errors.ArrayElemInvalidException
							sTmp = "Empty Range Array: " & ex.Message
							Exit Select
						End Try

						' Success path: the single range the library returns becomes element 0 of
						' freshly sized arrays, and sTmp stays Nothing.
						ReDim minVals(0)
						ReDim maxVals(0)
						minVals(0) = CType(rngContainer.MinVal, Double)
						maxVals(0) = CType(rngContainer.MaxVal, Double)

					Case Else
						MessageBox.Show("There is no code for range checking of this prameter : " & sParamID)
				End Select  ' iParamID
			End SyncLock
			' Any other exception is reported under unit index 100, and the function then returns
			' Nothing as well.
			Return sTmp
		Catch ex As Exception
			Utilities.MiroriaErrorMessage(100, ex.Message, True, ex.ToString, "")
		End Try
	End Function

	''' <summary>
	''' Accepts sValue if it lies inside any one of the parallel ranges, bounds inclusive: with
	''' ranges 0 to 10 and 20 to 30, 25 passes and 15 fails. minVals and maxVals must be non-null
	''' and of equal length. A non-numeric value throws ValueNotNumericException to the caller,
	''' unlike the accessors. With bDispMsg set, a failure lists every range using the parameter's
	''' format string.
	''' </summary>
	Public Function CheckParameterRange(ByVal sParamID As String, ByVal minVals() As Double, ByVal maxVals() As Double, ByVal sValue As String, ByVal bDispMsg As Boolean) As Boolean
		Dim iCount As Integer				' Define the array counter.
		Dim MyString As String				' Error String.
		If Not IsNumeric(sValue) Then Throw New ValueNotNumericException("APIInterface.CheckParameterRange: Value to be checked is not numeric.")
		For iCount = 0 To minVals.GetUpperBound(0)			'  Run through the array to get the change.
			If CDbl(sValue) >= minVals(iCount) And CDbl(sValue) <= maxVals(iCount) Then
				Return True
			End If
		Next
		If bDispMsg = True Then
			MyString = "The value: " & sValue & " is out of range.  The following ranges are valid:" & vbCrLf
			For iCount = 0 To minVals.GetUpperBound(0)
				MyString = MyString & minVals(iCount).ToString(APIConst.GetFormatString(sParamID)) & " to " & maxVals(iCount).ToString(APIConst.GetFormatString(sParamID)) & vbCrLf
			Next
			MessageBox.Show(MyString)
		End If
		Return False
	End Function

	''' <summary>
	''' Suite-wide settings as strings. Reading SuiteSync, SuiteSyncDebug or SuiteUnsync runs Sync,
	''' Sync(False) or Unsync and returns the result or the exception text, while setting them
	''' throws a read-only error. The three system-numbering IDs work only through the setter. Both
	''' sides hold the monitor on m_API for the whole dispatch and release it in Finally, even on an
	''' early Return.
	''' </summary>
	Public Property SuiteParamete(ByVal sParamID As String) As String
		Get
			'  This list is only here to represent the parameter list that is applicable to suite functions.
			Try
				Try
					System.Threading.Monitor.Enter(m_API)
					m_bWasValid = True
					Select Case sParamID
						Case "SuiteSync"
							Dim res As Boolean
							Try
								res = m_API.Sync()
								Return res.ToString			 '  No need to modify return value.
							Catch exp As Miroria.WirelessChEmulator.Errors.MiroriaException
								Return exp.ToString
							End Try
						Case "SuiteSyncDebug"
							Dim res As Boolean
							Try
								res = m_API.Sync(False)
								Return res.ToString			 '  No need to modify return value.
							Catch exp As Miroria.WirelessChEmulator.Errors.MiroriaException
								Return exp.ToString
							End Try
						Case "SuiteUnsync"
							Try
								m_API.Unsync()
								Return "Unsynced"			 '  No need to modify return value.
							Catch exp As Miroria.WirelessChEmulator.Errors.MiroriaException
								Return exp.ToString
							End Try
						Case "SuitePlayerState"
							Return APIConv.SuitePlayerStatusToString(m_API.SuiteEmulation.SuiteEmulationState)
						Case "SetLastSystem"
							Throw New ApplicationException("SUITE_SET_LAST_SYS is write only")
						Case "SuiteRenumberSystem"
							Throw New ApplicationException("SUITE_RENUM_SYS is write only")
						Case "SuiteClearLastSystem"
							Throw New ApplicationException("SUITE_CLEAR_LAST_SYS is write only")
						Case "SuiteConnectionState"
							Return APIConv.SuiteConnectionStateToString(m_API.SuiteConnectionState)
						Case "SuiteIsConnected"
							Dim bRetVal As Boolean
							' Only SUITE_CONNECTED counts as connected; every other connection
							' state yields False.
							If m_API.SuiteConnectionState = Miroria.WirelessChEmulator.SuiteConnectionStateType.SUITE_CONNECTED Then
								bRetVal = True
							Else
								bRetVal = False
							End If
							Return bRetVal.ToString			 '  No need to modify return value.
						Case "SuiteIsInSync"
							Dim res As Boolean
							res = m_API.IsInSync
							Return res.ToString			 '  No need to modify return value.
						Case "SuiteDEEPlayMode"
							Return APIConv.SuiteDEEPlayModeToString(m_API.SuiteDEE.SuiteDEEPlayMode)
						Case "SuiteCorrCoefMatrix"
							Dim dCorrMatrix() As Double				'  define the variable to hold the Correlation coefficients.
							Dim iCount As Integer					'  define a counter variable.

							'  Create the space to hold the correlation array.
							ReDim dCorrMatrix(m_API.SuiteCorrelation.NumCorrElements - 1)

							For iCount = 0 To m_API.SuiteCorrelation.NumCorrElements - 1
								dCorrMatrix(iCount) = API.SuiteCorrelation.CorrMatrixElem(iCount)
							Next

							Return APIConv.SuiteCorrCoefMatrixToString(dCorrMatrix)
						Case "SuiteCorrIsValid"
							Dim res As Boolean
							res = m_API.SuiteCorrelation.IsSuiteCorrValid
							Return res.ToString
						Case "SuiteCorrMode"
							Return APIConv.SuiteCorrelationModeToString(m_API.SuiteCorrelation.CorrMode)
						Case "SuiteCorrType"
							Return APIConv.SuiteCorrelationTypeToString(m_API.SuiteCorrelation.SuiteCorrType)
						Case Else
							Throw New ApplicationException("APIInterface.Parameter.Set:  Unrecognized ParamID='" & sParamID & "'")
					End Select
				Finally
					System.Threading.Monitor.Exit(m_API)
				End Try
			Catch ex As Exception
				' After an error the getter reports it with unit -1 and returns Nothing, so a
				' caller must check WasValid before trusting the result.
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(-1, ex.Message, True, ex.ToString, "")
			End Try
		End Get
		Set(ByVal Value As String)
			Try
				Try
					System.Threading.Monitor.Enter(m_API)
					m_bWasValid = True
					' IsDirty and CurrentParameter are updated before the ID is checked, so they
					' change even when the set is rejected.
					m_bIsDirty = True
					m_sCurrParm = sParamID

					Select Case sParamID
						Case "SuiteSync"
							Throw New ReadOnlyParameterException("Sync is a Read-Only parameter.")
						Case "SuiteSyncDebug"
							Throw New ReadOnlyParameterException("Sync_Debug is a Read-Only parameter.")
						Case "SuiteUnsync"
							Throw New ReadOnlyParameterException("Unsync is a Read-Only parameter.")
						Case "SuitePlayerState"
							Throw New ReadOnlyParameterException("SUITE_PLAYER_STATE is a Read-Only parameter.")
						Case "SetLastSystem"
							m_API.SetLastSystem(CInt(Value))			'  it's an integer, not a string.
						Case "SuiteRenumberSystem"
							m_API.RenumberSystem(CInt(Value))			'  it's an integer, not a string.
						Case "SuiteClearLastSystem"
							m_API.ClearLastSystem()
						Case "SuiteConnectionState"
							Throw New ReadOnlyParameterException("SUITE_CONN_STATE is a Read-Only parameter.")
						Case "SuiteIsInSync"
							Throw New ReadOnlyParameterException("SUITE_IS_INSYNC is a Read-Only parameter.")
						Case "SuiteDEEPlayMode"
							m_API.SuiteDEE.SetSuiteDEEPlayMode(APIConv.StringToSuiteDEEPlayMode(Value))
						Case "SuiteCorrCoefMatrix"
							m_API.SuiteCorrelation.CorrMatrix = APIConv.StringToSuiteCorrCoefMatrix(Value)
						Case "SuiteCorrIsValid"
							Throw New ReadOnlyParameterException("SUITE_CORR_IS_VALID is a Read-Only parameter.")
						Case "SuiteCorrMode"
							m_API.SuiteCorrelation.CorrMode = APIConv.StringToSuiteCorrelationMode(Value)
						Case "SuiteCorrType"
							m_API.SuiteCorrelation.SuiteCorrType = APIConv.StringToSuiteCorrelationType(Value)
						Case Else
							Throw New ApplicationException("APIInterface.Parameter.Get:  Unrecognized ParamID='" & sParamID & "'")
					End Select
				Finally
					System.Threading.Monitor.Exit(m_API)
				End Try
			Catch ex As Exception
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(-1, ex.Message, True, ex.ToString, "")
			End Try
		End Set
	End Property

	''' <summary>
	''' Unit-level settings and identity data for iUnitNum, or for UnitNum when it is -1. Values are
	''' strings, with booleans as True or False; manufacturer and model are fixed literals. Most IDs
	''' are read-only. Their setters throw ReadOnlyParameterException, which is reported without a
	''' stack trace, while other exceptions are reported with full details.
	''' </summary>
	Public Property Parameter(ByVal sParamID As String, Optional ByVal iUnitNum As Integer = -1) As String
		Get
			Dim bRetVal As Boolean
			If iUnitNum = -1 Then iUnitNum = UnitNum
			Try
				System.Threading.Monitor.Enter(m_API)
				m_bWasValid = True
				Try
					Select Case sParamID
						Case "FaderPlayerState"
							Return APIConv.PlayerStatusToString(m_API.Unit(iUnitNum).Emulation.EmulationState)

						Case "FaderRFFreqMode"
							Return APIConv.RFFreqModeToString(m_API.Unit(iUnitNum).RFFrequencyMode)
						Case "FaderManufacturer"
							Return "Miroria"
						Case "FaderModel"
							Return "SR5500"
						Case "FaderFirmwareVersion"
							Return m_API.Unit(iUnitNum).Identity.InstrumentSWVersion
						Case "FaderAPIVersion"
							Return m_API.Unit(iUnitNum).Identity.DriverVersion
						Case "FaderChanConfig"			' Return the configurtion of the channels.
							' Channel configuration is held by the hardware manager, so it is read
							' there rather than from the unit object.
							Return APIConv.ChanConfigToString(m_HardwareManager.ChannelConfig(iUnitNum))
						Case "FaderAPIRelease"		' Return the API release date.
							Return m_API.Unit(iUnitNum).Identity.SWReleaseDate
						Case "FaderASAExpiration"			'  Get the expiration date for the ASA
							Return m_API.Unit(iUnitNum).Identity.ASAExpiration
						Case "FaderASAIsValid"			' Return whether or not the ASA has been validated.
							bRetVal = m_API.Unit(iUnitNum).Identity.IsASAValid
							Return bRetVal.ToString
						Case "FaderASAPassword"			' Return the ASA password.
							Return m_API.Unit(iUnitNum).Identity.ASAPassword
						Case "FaderFramewareRelease"		' Return the Firmware release date.
							Return m_API.Unit(iUnitNum).Identity.FWReleaseDate
						Case "FaderModuleVersion"			' Return the Module Version.
							Return m_API.Unit(iUnitNum).Identity.ModuleVersions
						Case "MACAddress"
							Return Fader.Unit(iUnitNum).Identity.MACAddress
						Case "Fader10MHzRefExist"			' Return the status of the reference oscillator.
							Return APIConv.ParameterRefStatusTypeToString(m_API.Unit(iUnitNum).RefStatus)
						Case "FaderRfConverterExist"
							' These option flags exist only on the concrete unit type, so the unit
							' is cast first; a unit of another type makes the cast throw, and the
							' catch reports it.
							bRetVal = CType(m_API.Unit(iUnitNum), Miroria.WirelessChEmulator.SR5500).InstrOptions.IsExtFreqRangeAvailable		' Return whether or not the RF convertor is present.
							Return bRetVal.ToString
						Case "FaderIsUpperBandExist"
							bRetVal = m_API.Unit(iUnitNum).IsExtFreqRangeAvailable
							Return bRetVal.ToString
						Case "FaderIsMiddleBandExist"
							bRetVal = m_API.Unit(iUnitNum).IsMidFreqRangeAvailable
							Return bRetVal.ToString
						Case "FaderAWGNOption"
							bRetVal = CType(m_API.Unit(iUnitNum), Miroria.WirelessChEmulator.SR5500).InstrOptions.IsAWGNOptionAvailable		' Return whether or not the AWGN option is present.
							Return bRetVal.ToString
						Case "AsyncInfoCmdStatus"
							Return APIConv.FaderAsyncInfoCmdStatusToString(m_API.Unit(iUnitNum).AsyncCmdInfo.CommandStatus)
						Case "FaderIsSynchronized"
							Return CStr(m_API.Unit(iUnitNum).SyncState)
						Case "NumberOfChannels"
							Return CStr(m_API.Unit(iUnitNum).NumChannels)
						Case "IsActiveInSuite"
							bRetVal = m_API.Unit(iUnitNum).IsActiveInSuite
							Return (bRetVal.ToString)
						Case "NumberOfDEEStates"
							Dim iReturnValue As Integer
							iReturnValue = m_API.Unit(iUnitNum).DEE.NumStates
							Return (iReturnValue.ToString)
						Case Else
							Throw New ApplicationException("APIInterface.Parameter.Get:  Unrecognized ParamID='" & sParamID & "'")
					End Select
				Finally
					System.Threading.Monitor.Exit(m_API)
				End Try
			Catch ex As Exception
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, True, ex.ToString, "")
			End Try
		End Get
		Set(ByVal Value As String)
			If iUnitNum = -1 Then iUnitNum = UnitNum
			Try
				System.Threading.Monitor.Enter(m_API)
				m_bWasValid = True
				m_bIsDirty = True
				m_sCurrParm = sParamID
				Try
					Select Case sParamID
						Case "FaderPlayerState"
							Throw New ReadOnlyParameterException("FADER_PLAYER_STATE is a Read-Only parameter.")
						Case "FaderRFFreqMode"
							m_API.Unit(iUnitNum).RFFrequencyMode = APIConv.StringToRFFreqMode(Value)
						Case "FaderManufacturer"
							Throw New ReadOnlyParameterException("Instrument Manufacturer is read-only.")
						Case "FaderModel"
							Throw New ReadOnlyParameterException("Instrument Model is read-only.")
						Case "FaderFirmwareVersion"
							Throw New ReadOnlyParameterException("Firmware Version is read-only.")
						Case "FaderAPIVersion"
							Throw New ReadOnlyParameterException("API Version is read-only.")
						Case "FaderChanConfig"
							' Followed by ResetToDefault for the same unit, which zeroes its
							' remembered path delays and resets both interferer helpers.
							m_HardwareManager.ChannelConfig(iUnitNum) = APIConv.StringToChanConfig(Value)
							ResetToDefault(iUnitNum)
						Case "FaderAPIRelease"
							Throw New ReadOnlyParameterException("API release date is Read-Only.")
						Case "FaderASAExpiration"
							Throw New ReadOnlyParameterException("ASA expiration date is Read-Only.")
						Case "FaderASAIsValid"
							Throw New ReadOnlyParameterException("ASA is Read-Only.")
						Case "FaderASAPassword"
							Throw New ReadOnlyParameterException("ASA Password is Read-Only.")
						Case "FaderFramewareRelease"
							Throw New ReadOnlyParameterException("Frameware release date is Read-Only.")
						Case "FaderModuleVersion"
							Throw New ReadOnlyParameterException("Module Version list is Read-Only.")
						Case "MACAddress"
							Throw New ReadOnlyParameterException("MAC Address is Read-Only.")
						Case "Fader10MHzRefExist"
							Throw New ReadOnlyParameterException("10MHz Reference is Read-Only.")
						Case "FaderRfConverterExist"
							Throw New ReadOnlyParameterException("Rf Converter is Read-Only.")
						Case "FaderIsUpperBandExist"
							Throw New ReadOnlyParameterException("FaderIsUpperBandExist is Read-Only.")
						Case "FaderIsMiddleBandExist"
							Throw New ReadOnlyParameterException("FaderIsMiddleBandExist is Read-Only.")
						Case "FaderAWGNOption"
							Throw New ReadOnlyParameterException("AWGN Option is Read-Only.")
						Case "AsyncInfoCmdStatus"
							Throw New ReadOnlyParameterException("FADER_CMD_ASYNCINFO_STATUS is Read-Only.")
						Case "FaderIsSynchronized"
							' CBool accepts True or False text, and numeric text where 0 means
							' False; any other text raises a cast error that the general handler
							' reports.
							m_API.Unit(iUnitNum).SyncState = CBool(Value)
						Case "NumberOfChannels"
							Throw New ReadOnlyParameterException("FADER_NUM_CHANNELS is Read-Only.")
						Case "IsActiveInSuite"
							m_API.Unit(iUnitNum).IsActiveInSuite = CBool(Value)
						Case "NumberOfDEEStates"
							Throw New ReadOnlyParameterException("FADER_NUM_DEE_STATES is Read-Only.")
						Case Else
							Throw New ApplicationException("APIInterface.Parameter.Set:  Unrecognized ParamID='" & sParamID & "'")
					End Select
				Finally
					System.Threading.Monitor.Exit(m_API)
				End Try
			Catch ex As ReadOnlyParameterException
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, False, "", "")
			Catch ex As Exception
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, True, ex.ToString, "")
			End Try
		End Set
	End Property


	''' <summary>
	''' Network settings for one unit: IPAddress can be read and written, and IsConnected is
	''' read-only; an unknown ID is reported and the getter then returns Nothing.
	''' </summary>
	Public Property CommParameter(ByVal sParamID As String, Optional ByVal iUnitNum As Integer = -1) As String
		Get
			If iUnitNum = -1 Then iUnitNum = UnitNum
			Try
				System.Threading.Monitor.Enter(m_API)
				m_bWasValid = True
				Try
					Select Case sParamID
						Case "IPAddress"
							Return m_API.Unit(iUnitNum).Comm.IPAddress
						Case "IsConnected"
							Return CStr(m_API.Unit(iUnitNum).Comm.IsConnected)
						Case Else
							Throw New ApplicationException("APIInterface.Parameter.Get:  Unrecognized ParamID='" & sParamID & "'")
					End Select
				Finally
					System.Threading.Monitor.Exit(m_API)
				End Try
			Catch ex As Exception
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, True, ex.ToString, "")
			End Try
		End Get
		Set(ByVal Value As String)
			If iUnitNum = -1 Then iUnitNum = UnitNum
			Try
				System.Threading.Monitor.Enter(m_API)
				m_bWasValid = True
				m_bIsDirty = True
				m_sCurrParm = sParamID
				Try
					Select Case sParamID
						Case "IPAddress"
							m_API.Unit(iUnitNum).Comm.IPAddress = Value
						Case "IsConnected"
							Throw New ReadOnlyParameterException("Connection status is a Read-Only parameter.")
						Case Else
							Throw New ApplicationException("APIInterface.Parameter.Set:  Unrecognized ParamID='" & sParamID & "'")
					End Select
				Finally
					System.Threading.Monitor.Exit(m_API)
				End Try
			Catch ex As Exception
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, True, ex.ToString, "")
			End Try
		End Set
	End Property

	''' <summary>
	''' Interferer settings for channel iChanIndex. Mode, C/I and bandwidth live in the library.
	''' Power units, bit rate, C/N0 and Eb/N0 are computed or kept by the helper at
	''' m_Interf(iChanIndex, unit). Bandwidths travel in MHz, and bit rate in thousands of the
	''' helper's stored value.
	''' </summary>
	Public Property InterferenceParameter(ByVal sParamID As String, ByVal iChanIndex As Integer, Optional ByVal iUnitNum As Integer = -1) As String
		Get
			If iUnitNum = -1 Then iUnitNum = UnitNum
			Try
				System.Threading.Monitor.Enter(m_API)
				m_bWasValid = True
				Try
					Select Case sParamID
						Case "InterfMode"
							Return APIConv.InterfModeToString(m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.Mode)
						Case "InterfAWGNBandWidth"
							Dim dTempVal As Double
							dTempVal = m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.Bandwidth / 1000000
							Return dTempVal.ToString(APIConst.GetFormatString(sParamID))
						Case "InterfCNRatio"
							Dim dTempVal As Double
							dTempVal = m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.CToIRatio
							Return dTempVal.ToString(APIConst.GetFormatString(sParamID))
						Case "InterfReceiverBandWidth"
							Dim dTempVal As Double
							dTempVal = m_API.Unit(iUnitNum).Channel(iChanIndex).ReceiverBandwidth / 1000000				'  For Hz to MHz conversion.
							Return dTempVal.ToString(APIConst.GetFormatString(sParamID))
						Case "InterfPowerUnits"
							Return APIConv.InterfPowUnitsToString(m_Interf(iChanIndex, iUnitNum).PowerUnits)
						Case "InterfCN0Ratio"
							Dim dTempVal As Double
							' C/N0 is not stored in the library; the helper derives it from the
							' current C/I and receiver bandwidth in Hz, and Eb/N0 below is derived
							' the same way.
							dTempVal = m_Interf(iChanIndex, iUnitNum).getCToN0(m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.CToIRatio, m_API.Unit(iUnitNum).Channel(iChanIndex).ReceiverBandwidth)
							Return dTempVal.ToString(APIConst.GetFormatString(sParamID))
						Case "InterfEBN0Ratio"
							Dim dTempVal As Double
							dTempVal = m_Interf(iChanIndex, iUnitNum).getEbToN0(m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.CToIRatio, m_API.Unit(iUnitNum).Channel(iChanIndex).ReceiverBandwidth)
							Return dTempVal.ToString(APIConst.GetFormatString(sParamID))
						Case "InterfBitRate"
							Dim dTempVal As Double
							dTempVal = m_Interf(iChanIndex, iUnitNum).BitRate / 1000
							Return dTempVal.ToString(APIConst.GetFormatString(sParamID))
						Case Else
							Throw New ApplicationException("APIInterface.InterferenceParameter.Get:  Unrecognized ParamID='" & sParamID & "'")
					End Select
				Finally
					System.Threading.Monitor.Exit(m_API)
				End Try
			Catch ex As Exception
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, True, ex.ToString, "")
			End Try
		End Get
		Set(ByVal Value As String)
			' The catch blocks decide how errors are reported. A CoupledParameterException is
			' shown as an informational coupled message and leaves WasValid True. Range and
			' numeric errors are shown without details. An exception mentioning Interferer cannot
			' be enabled is expanded with the channel's current output level.
			Dim dTempCToNZero As Double
			Dim dTempEbToNZero As Double
			Dim dRxBandwidth As Double
			Dim dOutput As Double
			Dim bIsGood As Boolean
			Dim bIsCToNGood As Boolean
			Dim bIsEbToNGood As Boolean
			If iUnitNum = -1 Then iUnitNum = UnitNum
			Try
				System.Threading.Monitor.Enter(m_API)
				m_bWasValid = True
				m_bIsDirty = True
				m_sCurrParm = sParamID
				Try
					Select Case sParamID
						Case "InterfMode"
							m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.Mode = APIConv.StringToInterfMode(Value)
						Case "InterfAWGNBandWidth"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.Bandwidth = CDbl(Value) * 1000000
						Case "InterfCNRatio"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.CToIRatio = CDbl(Value)
						Case "InterfReceiverBandWidth"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							' Receiver bandwidth arrives in MHz and is kept in Hz for both the
							' library call and the validity checks below.
							dRxBandwidth = CDbl(Value) * 1000000						'  Set the variable just in case we need it.
							'  Save the current values before we change the Bandwidth to prevent coupling from changing what they returned.
							Select Case m_Interf(iChanIndex, iUnitNum).PowerUnits
								Case clsInterferer.InterfererPowerUnits.CToNZero
									dTempCToNZero = m_Interf(iChanIndex, iUnitNum).getCToN0(m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.CToIRatio, m_API.Unit(iUnitNum).Channel(iChanIndex).ReceiverBandwidth)		'  save it so we can test it later.
								Case clsInterferer.InterfererPowerUnits.EbToNZero
									dTempEbToNZero = m_Interf(iChanIndex, iUnitNum).getEbToN0(m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.CToIRatio, m_API.Unit(iUnitNum).Channel(iChanIndex).ReceiverBandwidth)		'  save it so we can test it later.
							End Select
							m_API.Unit(iUnitNum).Channel(iChanIndex).ReceiverBandwidth = dRxBandwidth
							' The saved C/N0 or Eb/N0 is checked again at the new bandwidth.
							' dOutput receives the C/I that is written back, and either way a
							' CoupledParameterException tells the user that C/I moved. In plain
							' C/I power units neither branch runs, and the set completes without a
							' message.
							Select Case m_Interf(iChanIndex, iUnitNum).PowerUnits
								Case clsInterferer.InterfererPowerUnits.CToNZero
									bIsGood = m_Interf(iChanIndex, iUnitNum).IsValidCToN0(dTempCToNZero, dOutput, dRxBandwidth)
									m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.CToIRatio = dOutput			'  Puts it back to a valid value or the same value if was valid.
									If bIsGood = True Then
										Throw New CoupledParameterException("Changing the receiver bandwidth value caused C/N value to be changed to " & dOutput.ToString("0.0"))
									Else
										Throw New CoupledParameterException("Changing the receiver bandwidth value has caused the C/N value to go out of range.  Therefore, the C/N value has been changed to " & dOutput.ToString("0.0") & " which puts it just within the valid range.")
									End If
								Case clsInterferer.InterfererPowerUnits.EbToNZero
									bIsGood = m_Interf(iChanIndex, iUnitNum).IsValidEbToN0(dTempEbToNZero, dOutput, dRxBandwidth)
									m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.CToIRatio = dOutput			'  Puts it back to a valid value or the same value if was valid.
									If bIsGood = True Then
										Throw New CoupledParameterException("Changing the receiver bandwidth value caused C/N value to be changed to " & dOutput.ToString("0.0"))
									Else
										Throw New CoupledParameterException("Changing the receiver bandwidth value has caused the C/N value to go out of range.  Therefore, the C/N value has been changed to " & dOutput.ToString("0.0") & " which puts it just within the valid range.")
									End If
							End Select

						Case "InterfPowerUnits"
							m_Interf(iChanIndex, iUnitNum).PowerUnits = APIConv.StringToInterfPowUnits(Value)
						Case "InterfCN0Ratio"
							Dim dTempOut As Double				' Temporary value 

							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							' IsValidCToN0 checks the requested C/N0 at the current receiver
							' bandwidth and returns, in dTempOut, the C/I to give the library.
							bIsCToNGood = m_Interf(iChanIndex, iUnitNum).IsValidCToN0(CDbl(Value), dTempOut, m_API.Unit(iUnitNum).Channel(iChanIndex).ReceiverBandwidth)
							If bIsCToNGood = False Then
								'  if the parameter isn't good then get the ranges
								Dim myList As ArrayList
								Dim dMaxVal As Double
								Dim dMinVal As Double
								Dim MyMaxRange As Double
								Dim MyMinRange As Double
								Dim myString As String
								' For the error text, only the first library C/I range is used;
								' its limits are converted to C/N0 at the current bandwidth, so
								' the message shows the user's own units.
								myList = m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.RangeChecker.Range(RangeCheckType.CHAN_WBAWGN_C_TO_I)
								dMinVal = CType(CType(myList(0), RangeContainer).MinVal, Double)
								dMaxVal = CType(CType(myList(0), RangeContainer).MaxVal, Double)
								MyMinRange = m_Interf(iChanIndex, iUnitNum).getCToN0(dMinVal, m_API.Unit(iUnitNum).Channel(iChanIndex).ReceiverBandwidth)
								MyMaxRange = m_Interf(iChanIndex, iUnitNum).getCToN0(dMaxVal, m_API.Unit(iUnitNum).Channel(iChanIndex).ReceiverBandwidth)

								myString = "C/No is out of range" & vbCrLf & "Valid ranges are : " & _
									MyMinRange.ToString("0.0") & " to " & _
									MyMaxRange.ToString("0.0")
								Throw New ParameterOutOfRangeException(myString)
							Else
								' The requested C/N0 is kept on the helper and the equivalent C/I
								' goes to the library, so later C/N0 and C/I reads agree.
								m_Interf(iChanIndex, iUnitNum).CToN0 = CDbl(Value)			'  Only posible for the C/No item
								m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.CToIRatio = dTempOut
							End If
						Case "InterfEBN0Ratio"
							Dim dTempOut As Double				' Temporary value 
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							bIsEbToNGood = m_Interf(iChanIndex, iUnitNum).IsValidEbToN0(CDbl(Value), dTempOut, m_API.Unit(iUnitNum).Channel(iChanIndex).ReceiverBandwidth)
							If bIsEbToNGood = False Then
								Dim myList As ArrayList

								Dim dMaxVal As Double
								Dim dMinVal As Double
								Dim MyMaxRange As Double
								Dim MyMinRange As Double
								Dim myString As String
								myList = m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.RangeChecker.Range(RangeCheckType.CHAN_WBAWGN_C_TO_I)
								dMinVal = CType(CType(myList(0), RangeContainer).MinVal, Double)
								dMaxVal = CType(CType(myList(0), RangeContainer).MaxVal, Double)
								' Same conversion as the C/N0 case, but through getEbToN0, so the
								' limits quoted reflect the helper's current bit rate.
								MyMinRange = m_Interf(iChanIndex, iUnitNum).getEbToN0(dMinVal, m_API.Unit(iUnitNum).Channel(iChanIndex).ReceiverBandwidth)
								MyMaxRange = m_Interf(iChanIndex, iUnitNum).getEbToN0(dMaxVal, m_API.Unit(iUnitNum).Channel(iChanIndex).ReceiverBandwidth)

								myString = "Eb/No is out of range" & vbCrLf & "Valid ranges are : " & _
									MyMinRange.ToString("0.0") & " to " & _
									MyMaxRange.ToString("0.0")

								Throw New ParameterOutOfRangeException(myString)

							Else
								m_Interf(iChanIndex, iUnitNum).EbToN0 = CDbl(Value)
								m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.CToIRatio = dTempOut
							End If
						Case "InterfBitRate"
							' Stored as Value times 1000. There is no numeric check here, so
							' non-numeric text raises a cast error, which the general handler
							' reports with details.
							m_Interf(iChanIndex, iUnitNum).BitRate = CDbl(Value) * 1000
						Case Else
							Throw New ApplicationException("APIInterface.InterferenceParameter.Set:  Unrecognized ParamID='" & sParamID & "'")
					End Select
				Finally
					System.Threading.Monitor.Exit(m_API)
				End Try
			Catch ex As CoupledParameterException
				Utilities.CoupledParamMessage(ex.Message, iUnitNum, iUnitNum.ToString)
			Catch ex As ParameterOutOfRangeException
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, False, "", "")
			Catch ex As ValueNotNumericException
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(iUnitNum, "The value: " & ex.Message & " is not numeric.  This parameter requires a numeric value.", False, "", "")
			Catch ex As Exception
				m_bWasValid = False
				If ex.Message.IndexOf("Interferer cannot be enabled") = -1 Then
					Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, True, ex.ToString, "")
				Else
					Utilities.MiroriaErrorMessage(iUnitNum, "Since the total carrier output power of this channel is " & m_API.Unit(iUnitNum).Channel(iChanIndex).ChanOutputLevel.ToString(APIConst.GetFormatString("ChanSetOutputLevel")) & " dBm,Interferer(AWGN) cannot be enabled." & vbCrLf & _
						"Composite channel output power may not exceed " & m_API.Unit(iUnitNum).Channel(iChanIndex).ChanOutputLevel.ToString(APIConst.GetFormatString("ChanSetOutputLevel")) & " dBm." & vbCrLf & _
						ex.Message, True, ex.ToString, "")
				End If
			End Try
		End Set
	End Property

	''' <summary>
	''' Channel settings, measurements and birth-death options for channel iChanIndex, as strings
	''' formatted by APIConst format strings. Frequencies travel in MHz, velocities in VelocityUnit
	''' and delay bins in microseconds. Some IDs summarise all paths of the channel, and ChanReltPow
	''' is relative to channel 0.
	''' </summary>
	Public Property ChannelParameter(ByVal sParamID As String, ByVal iChanIndex As Integer, Optional ByVal iUnitNum As Integer = -1) As String
		Get
			Dim dTempValue As Double			'  Used for values that are modified before display.
			Dim strTemp As String					' temporary variable for createing strings.
			Dim strUnit As String
			Dim strFormat As String
			Dim dCoupledVal As Double			' used to return values that have second parameters.
			Dim iBinDex As Integer				' used as the delay bin index.
			If iUnitNum = -1 Then iUnitNum = UnitNum
			Try
				System.Threading.Monitor.Enter(m_API)
				m_bWasValid = True
				Try
					Select Case sParamID
						Case "ChanCarrierFreq"
							' CarrierFrequency is in Hz; dividing by 1e6 gives the MHz form the
							' setter expects back.
							dTempValue = CDbl(m_API.Unit(iUnitNum).Channel(iChanIndex).CarrierFrequency / 1000000)
							Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
						Case "ChanIFFreq"
							dTempValue = CDbl(m_API.Unit(iUnitNum).Channel(iChanIndex).IFCenterFreq / 1000000)
							Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
						Case "ChanNumPaths"
							Return m_API.Unit(iUnitNum).Channel(iChanIndex).NumPaths.ToString(APIConst.GetFormatString(sParamID))
						Case "ChanMobileVelocity"
							'  See if all the paths have the same velocity.  If they do, return that value
							'  if not then return null to indicate that multiple values exist.
							dCoupledVal = CDbl(m_API.Unit(iUnitNum).Channel(iChanIndex).Path(0).FadingDoppVelocity)			' get the first value.
							For iPathDex As Integer = 1 To m_API.Unit(iUnitNum).Channel(iChanIndex).NumPaths - 1			' run through the rest of the paths. 
								If m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathDex).FadingDoppVelocity <> dCoupledVal Then
									Return ""
								End If
							Next
							' After the loop confirms every path matches path 0, that one value is
							' converted into VelocityUnit; differing paths return an empty string
							' instead.
							Return Format(ConvToVelocityNonStd(dCoupledVal), APIConst.GetFormatString(sParamID))
						Case "ChanSetInputLevel"
							dTempValue = CDbl(m_API.Unit(iUnitNum).Channel(iChanIndex).ChanInputLevel)
							Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
						Case "ChanSetOutputLevel"
							dTempValue = CDbl(m_API.Unit(iUnitNum).Channel(iChanIndex).ChanOutputLevel)
							Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
						Case "ChanBDActiveBins"
							Return CInt(m_API.Unit(iUnitNum).Channel(iChanIndex).NumActiveDelayBins).ToString(APIConst.GetFormatString(sParamID))
						Case "ChanBDStateDuration"
							dTempValue = CDbl(m_API.Unit(iUnitNum).Channel(iChanIndex).BDStateDuration)
							Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
						Case "ChanBDBinArray"
							' Emits 64 bins, 0 to 63, in microseconds separated by single spaces.
							' The loop writes bins 0 to 62, each with a trailing space; after it
							' ends iBinDex is 63, so the last bin is appended without one. The
							' setter parses this same form.
							For iBinDex = 0 To 62
								strTemp = strTemp & CType(m_API.Unit(iUnitNum).Channel(iChanIndex).BDDelayBin(iBinDex) * 1000000, Double).ToString(APIConst.GetFormatString(sParamID)) & " "
							Next
							strTemp = strTemp & CType(m_API.Unit(iUnitNum).Channel(iChanIndex).BDDelayBin(iBinDex) * 1000000, Double).ToString(APIConst.GetFormatString(sParamID))
							Return strTemp
						Case "ChanBDInitDelay"
							' Read from the local per-channel store, never from the library; units
							' share these two slots.
							Return m_dInitDelay(iChanIndex).ToString(APIConst.GetFormatString(sParamID))
						Case "ChanBDDelayRes"
							Return m_dDelayRes(iChanIndex).ToString(APIConst.GetFormatString(sParamID))

						Case "ChanMeasNumAvgs"
							Dim iAvgValue As Integer				' Used to get the current setting.
							Dim dWorkValue As Double				' used to test the range of values.
							iAvgValue = m_API.Unit(iUnitNum).Channel(iChanIndex).MeasNumAveragesExponent
							' Integration time is 2^exponent / 4875 seconds, formatted in three
							' tiers. Below 1 it is multiplied by 1000 and shown with one decimal.
							' From 1 to below 1000 it is kept with four decimals; above that it is
							' divided by 1000. Exponent 13 gives 8192/4875 ≈ 1.6804, the middle
							' tier, so the text begins 8192 => 1.6804.
							dWorkValue = (1 / 4875) * (2 ^ iAvgValue)		' integration time in seconds.

							If dWorkValue < 1 Then
								dWorkValue = dWorkValue * 1000
								strUnit = " us"
								strFormat = "0.0"
							ElseIf dWorkValue < 1000.0 Then
								strUnit = " ms"
								strFormat = "0.0000"
							Else
								dWorkValue = dWorkValue / 1000.0
								strUnit = " s"
								strFormat = "0.0000"
							End If

							Return (2 ^ iAvgValue).ToString & " => " & dWorkValue.ToString(strFormat) & strUnit

						Case "ChanMeasType"
							Return APIConv.MeasTypeToString(m_API.Unit(iUnitNum).Channel(iChanIndex).MeasMode)
						Case "ChanOutpType"
							Return APIConv.OutputTypeToString(m_API.Unit(iUnitNum).Channel(iChanIndex).OutputPowerMeasMode)
						Case "ChanMeasNumOutputAvgs"
							Dim iAvgValue As Integer				' Used to get the current setting.
							Dim dWorkValue As Double				' used to test the range of values.
							iAvgValue = m_API.Unit(iUnitNum).Channel(iChanIndex).MeasOutputNumAvgsExponent
							' Same formatting as ChanMeasNumAvgs, applied to the output-averaging
							' exponent; the setter reads back only the count before the equals
							' sign.
							dWorkValue = (1 / 4875) * (2 ^ iAvgValue)		' integration time in seconds.

							If dWorkValue < 1 Then
								dWorkValue = dWorkValue * 1000
								strUnit = " us"
								strFormat = "0.0"
							ElseIf dWorkValue < 1000.0 Then
								strUnit = " ms"
								strFormat = "0.0000"
							Else
								dWorkValue = dWorkValue / 1000.0
								strUnit = " s"
								strFormat = "0.0000"
							End If

							Return (2 ^ iAvgValue).ToString & " => " & dWorkValue.ToString(strFormat) & strUnit
						Case "ChanCableLoss"
							dTempValue = CDbl(m_API.Unit(iUnitNum).Channel(iChanIndex).OutputLevelOffset)
							Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
						Case "ChanResetToDefault"
							Throw New WriteOnlyParameterException("APIConst.CHAN_RESET_DEFAULT is Write-Only.")
						Case "ChanMeasTrigThresh"
							dTempValue = CDbl(m_API.Unit(iUnitNum).Channel(iChanIndex).MeasTrigThreshold)
							Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
						Case "ChanBypassed"
							Dim bTempValue As Boolean
							bTempValue = m_API.Unit(iUnitNum).Channel(iChanIndex).IsByPassed
							Return bTempValue.ToString
						Case "ChanReltPow"
							If iChanIndex = 0 Then MessageBox.Show("Error in Coding, you should not get the relative power for channel 0", _
								 "Codding error", _
								 MessageBoxButtons.OK, _
								 MessageBoxIcon.Error)

							' Reported as channel 0's value minus this channel's; the setter
							' stores the inverse, so setting 3 and reading back gives 3. For
							' channel 0 a message box appears, but the calculation still runs.
							dTempValue = CDbl(m_API.Unit(iUnitNum).Channel(0).ChanRelPowerCombine - m_API.Unit(iUnitNum).Channel(iChanIndex).ChanRelPowerCombine)
							Return dTempValue.ToString

						Case "ChanCrestFactor"
							dTempValue = CDbl(m_API.Unit(iUnitNum).Channel(iChanIndex).ChanCrestFactor)
							Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
						Case "ChanDutyCycle"
							dTempValue = m_API.Unit(iUnitNum).Channel(iChanIndex).ChanDutyCycle
							Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
							'**************Measured Values****************************
						Case "ChanMeasredInput"
							dTempValue = m_API.Unit(iUnitNum).Channel(iChanIndex).CurrMeasInputLevel
							Return dTempValue.ToString
						Case "ChanMeasredOutput"
							dTempValue = m_API.Unit(iUnitNum).Channel(iChanIndex).CurrMeasOutputLevel
							Return dTempValue.ToString
						Case "ChanMeasredCtoN"
							If m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.Mode = Miroria.WirelessChEmulator.InterfererModeType.AWGN_ON Then
								Dim dCurrentOuput As Double
								' With AWGN on, the expected carrier-only output is the set output
								' level minus C/I, and the result is measured output minus that.
								' Set output -10 dBm, C/I 5 dB and measured -4.8 dBm give -4.8 -
								' (-15) = 10.2. With AWGN off the text --- is returned.
								dCurrentOuput = m_API.Unit(iUnitNum).Channel(iChanIndex).ChanOutputLevel - _
											m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.CToIRatio

								dTempValue = m_API.Unit(iUnitNum).Channel(iChanIndex).CurrMeasOutputLevel - dCurrentOuput
								Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
							Else
								Return "---"
							End If
						Case "ChanInputSource"
							Return APIConv.ChannelInputSourceToString(m_API.Unit(iUnitNum).Channel(iChanIndex).InputSource)
						Case "ChanOutputSink"
							Return APIConv.ChannelOutputSinkToString(m_API.Unit(iUnitNum).Channel(iChanIndex).OutputSink)
						Case "ChanActivePathLNEnable"
							' Returns False at once when no path has log-normal enabled. Otherwise
							' it is True only if some path is both enabled and log-normal enabled,
							' whereas ChanLNEnable ignores whether the path is enabled.
							If m_API.Unit(iUnitNum).Channel(iChanIndex).NumLNPathsEnabled = 0 Then
								Return "False"
							Else
								For iPathdex As Integer = 0 To m_API.Unit(iUnitNum).Channel(iChanIndex).NumPaths - 1
									If m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathdex).IsEnabled = True AndAlso m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathdex).IsLNEnabled = True Then
										Return "True"
									End If
								Next
								Return "False"
							End If
						Case "ChanLNEnable"
							If m_API.Unit(iUnitNum).Channel(iChanIndex).NumLNPathsEnabled > 0 Then
								Return "True"			' Return that LN is enabled.
							Else
								Return "False"		'  if LN isn't enabled 
							End If
						Case Else
							Throw New ApplicationException("APIInterface.ChannelParameter.Get:  Unrecognized ParamID='" & sParamID & "'")
					End Select
				Finally
					System.Threading.Monitor.Exit(m_API)
				End Try
			Catch ex As Exception
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, True, ex.ToString, "")
			End Try
		End Get
		Set(ByVal Value As String)
			Dim dTempValue As Double
			Dim iAvgValue As Integer						' Used to get the average value.
			Dim iEqualsLocation As Integer					' Location of the equals sign.
			Dim strAvgValue As String						' Used to hold the number of averages value.
			Dim strArrayBin() As String					'  Used to hold values being converted.
			Dim dArrayBin() As Double						'  Used to hold values being converted.
			Dim iArrayDex As Integer						'  Used as a counter and array indexer.
			Dim iLastArrayElement As Integer				' holds the index to the last element in the input string array.

			If iUnitNum = -1 Then iUnitNum = UnitNum
			Try
				System.Threading.Monitor.Enter(m_API)
				m_bWasValid = True
				m_bIsDirty = True
				m_sCurrParm = sParamID
				Try
					Select Case sParamID
						Case "ChanCarrierFreq"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							m_API.Unit(iUnitNum).Channel(iChanIndex).CarrierFrequency = CDbl(Value) * 1000000				' Input value is in MHz
						Case "ChanIFFreq"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							m_API.Unit(iUnitNum).Channel(iChanIndex).IFCenterFreq = CDbl(Value) * 1000000				' Input value is in MHz
						Case "ChanNumPaths"
							Throw New ApplicationException("APIInterface.ChannelParameter.Set: Parameter '" & sParamID & "' is read-only.")
						Case "ChanMobileVelocity"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							' Converted once to km/h and written to every path, so the
							' ChanMobileVelocity getter finds equal values and returns them.
							dTempValue = ConvToVelocityStd(CDbl(Value))
							For iPathDex As Integer = 0 To m_API.Unit(iUnitNum).Channel(iChanIndex).NumPaths - 1
								m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathDex).FadingDoppVelocity = dTempValue
							Next
						Case "ChanSetInputLevel"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							m_API.Unit(iUnitNum).Channel(iChanIndex).ChanInputLevel = CDbl(Value)
						Case "ChanSetOutputLevel"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							m_API.Unit(iUnitNum).Channel(iChanIndex).ChanOutputLevel = CDbl(Value)
						Case "ChanBDActiveBins"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							m_API.Unit(iUnitNum).Channel(iChanIndex).NumActiveDelayBins = CInt(Value)
						Case "ChanBDStateDuration"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							m_API.Unit(iUnitNum).Channel(iChanIndex).BDStateDuration = CDbl(Value)
						Case "ChanBDBinArray"
							' Always sends a 64-element array: entries beyond index 63 are ignored
							' and missing ones stay 0. Input is in microseconds and divided by
							' 1e6, so "1.5 2" sets bins 0 and 1 to 1.5e-6 s and 2e-6 s and the
							' rest to 0. A double space yields an empty token, which fails
							' IsNumeric.
							ReDim dArrayBin(63)
							strArrayBin = Value.Split(New Char() {" "c})
							If strArrayBin.GetUpperBound(0) > 63 Then
								iLastArrayElement = 63
							Else
								iLastArrayElement = strArrayBin.GetUpperBound(0)
							End If
							For iArrayDex = 0 To iLastArrayElement
								If Not IsNumeric(strArrayBin(iArrayDex)) Then Throw New ValueNotNumericException(strArrayBin(iArrayDex).ToString)
								dArrayBin(iArrayDex) = CDbl(strArrayBin(iArrayDex)) / 1000000
							Next
							m_API.Unit(iUnitNum).Channel(iChanIndex).BDDelayBins = dArrayBin
						Case "ChanBDInitDelay"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							' Only stored locally for the getter; nothing is sent to the library,
							' and the slot is shared by every unit.
							m_dInitDelay(iChanIndex) = CDbl(Value)
						Case "ChanBDDelayRes"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							m_dDelayRes(iChanIndex) = CDbl(Value)
						Case "ChanMeasNumAvgs"
							' integer value from 0 to 23.
							' Has the form:  XXXX => YYY ms
							' Where XXXX is 2^X where X is a integer beteen 0 and 23
							' and YYY is X / 4874.1, converted to appropiate units.
							iEqualsLocation = Value.IndexOf("="c)		'  find the equals sign.
							If iEqualsLocation = -1 Then
								Throw New InvalidValueFormatException("APIInterface.ChannelParameter.Set: The value '" + Value + "' is an invalid Number of Averages.  The value must be in the format 'XXX => YYY ms' where XXX is a 2 raised to a power between 1 and 23, and YYY is the time in milliseconds to perform the averaging.")
							End If
							' Only the text before the equals sign is used; the time part is
							' ignored. The base-2 logarithm is rounded by CInt, so 1024 gives
							' exponent 10 and 1000 (log 9.97) also gives 10.
							strAvgValue = Value.Substring(0, iEqualsLocation)
							If IsNumeric(strAvgValue) = False Then
								Throw New InvalidValueFormatException("APIInterface.ChannelParameter.Set: The value '" + Value + "' is an invalid Number of Averages.  The value must be in the format 'XXX => YYY ms' where XXX is a 2 raised to a power between 1 and 23, and YYY is the time in milliseconds to perform the averaging.")
							End If
							iAvgValue = CInt(Math.Log(CDbl(strAvgValue), 2))
							m_API.Unit(iUnitNum).Channel(iChanIndex).MeasNumAveragesExponent = iAvgValue
						Case "ChanMeasNumOutputAvgs"
							' integer value from 0 to 23.
							' Has the form:  XXXX => YYY ms
							' Where XXXX is 2^X where X is a integer beteen 0 and 23
							' and YYY is X / 4874.1, converted to appropiate units.
							iEqualsLocation = Value.IndexOf("="c)		'  find the equals sign.
							If iEqualsLocation = -1 Then
								Throw New InvalidValueFormatException("APIInterface.ChannelParameter.Set: The value '" + Value + "' is an invalid Number of Averages.  The value must be in the format 'XXX => YYY ms' where XXX is a 2 raised to a power between 1 and 23, and YYY is the time in milliseconds to perform the averaging.")
							End If
							strAvgValue = Value.Substring(0, iEqualsLocation)
							If IsNumeric(strAvgValue) = False Then
								Throw New InvalidValueFormatException("APIInterface.ChannelParameter.Set: The value '" + Value + "' is an invalid Number of Averages.  The value must be in the format 'XXX => YYY ms' where XXX is a 2 raised to a power between 1 and 23, and YYY is the time in milliseconds to perform the averaging.")
							End If
							iAvgValue = CInt(Math.Log(CDbl(strAvgValue), 2))
							m_API.Unit(iUnitNum).Channel(iChanIndex).MeasOutputNumAvgsExponent = iAvgValue
						Case "ChanMeasType"
							m_API.Unit(iUnitNum).Channel(iChanIndex).MeasMode = APIConv.StringToMeasType(Value)
						Case "ChanOutpType"
							m_API.Unit(iUnitNum).Channel(iChanIndex).OutputPowerMeasMode = APIConv.StringToOutputType(Value)
						Case "ChanMeasTrigThresh"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							m_API.Unit(iUnitNum).Channel(iChanIndex).MeasTrigThreshold = CDbl(Value)
						Case "ChanBypassed"
							m_API.Unit(iUnitNum).Channel(iChanIndex).IsByPassed = CBool(Value)
						Case "ChanCableLoss"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							m_API.Unit(iUnitNum).Channel(iChanIndex).OutputLevelOffset = CDbl(Value)
						Case "ChanResetToDefault"
							' Runs only for the text true, in any case. For channel 0 the unit's
							' channel configuration is assigned to itself through the global
							' interface object, which runs the hardware manager's setter again.
							' The channel output level is then set to -60 and C/I to 0.
							If Value.ToLower = "true" Then
								If iChanIndex = 0 Then
									MainMod.APIInterface.HardwareManager.ChannelConfig(iUnitNum) = MainMod.APIInterface.HardwareManager.ChannelConfig(iUnitNum)
								End If
								m_API.Unit(iUnitNum).Channel(iChanIndex).ChanOutputLevel = -60
								m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.CToIRatio = 0
							End If
						Case "ChanReltPow"
							If iChanIndex = 0 Then MessageBox.Show("Error in Coding, you should not set the relative power for channel 0", _
								 "Codding error", _
								 MessageBoxButtons.OK, _
								 MessageBoxIcon.Error)
							' Channel 0 is first forced to 0, so iChanIndex is stored as -Value:
							' Value 3 gives -3, and the getter's 0 - (-3) returns 3.
							m_API.Unit(iUnitNum).Channel(0).ChanRelPowerCombine = 0	' Set it to the default.
							m_API.Unit(iUnitNum).Channel(iChanIndex).ChanRelPowerCombine = m_API.Unit(iUnitNum).Channel(0).ChanRelPowerCombine - CDbl(Value)
						Case "ChanCrestFactor"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							m_API.Unit(iUnitNum).Channel(iChanIndex).ChanCrestFactor = CDbl(Value)
						Case "ChanDutyCycle"
							' No numeric check here; non-numeric text fails in CDbl and is
							' reported with details by the general handler.
							m_API.Unit(iUnitNum).Channel(iChanIndex).ChanDutyCycle = CDbl(Value)
							'**************Measured values****************************
						Case "ChanMeasredInput"
							Throw New ApplicationException("Measured Input is ReadOnly")
						Case "ChanMeasredOutput"
							Throw New ApplicationException("Measured Output is ReadOnly")
						Case "ChanMeasredCtoN"
							Throw New ApplicationException("Measured C/N is ReadOnly")
						Case "ChanInputSource"
							Throw New ApplicationException("ChanInputSource is ReadOnly")
						Case "ChanOutputSink"
							Throw New ApplicationException("ChanOutputSink is ReadOnly")
						Case "ChanActivePathLNEnable"
							Throw New ApplicationException("ChanActivePathLNEnable is ReadOnly")
						Case "ChanLNEnable"
							Throw New ApplicationException("ChanLNEnable is ReadOnly")
						Case Else
							Throw New ApplicationException("APIInterface.ChannelParameter.Set:  Unrecognized ParamID='" & sParamID & "'")
					End Select
				Finally
					System.Threading.Monitor.Exit(m_API)
				End Try
			Catch ex As ParameterOutOfRangeException
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, False, "", "")
			Catch ex As ValueNotNumericException
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(iUnitNum, "The value: " & ex.Message & " is not numeric.  This parameter requires a numeric value.", False, "", "")
			Catch ex As InvalidValueFormatException
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, False, "", "")
			Catch ex As Exception
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, True, ex.ToString, "")
			End Try
		End Set
	End Property

	''' <summary>
	''' Path settings for path iPathIndex of channel iChanIndex. The library keeps delays in
	''' seconds; they are shown in DelayUnit after scaling to microseconds. Sliding delay is shown
	''' as minimum and maximum, and the setter turns them back into centre and amplitude. Delays
	''' written here are also copied into m_DelayVals, so PathDelayMode can restore them.
	''' </summary>
	Public Property PathParameter(ByVal sParamID As String, ByVal iPathIndex As Integer, ByVal iChanIndex As Integer, Optional ByVal iUnitNum As Integer = -1) As String
		Get
			Dim strTemp As String					' temporary variable used to return string values.
			Dim dTempValue As Double			'  Used for values that are modified before display.
			Dim dTempValue1 As Double			' Used for values that are modified before display

			Dim dTempCarrierFreq As Double		' Holds carrier frequency value to calculate the equivalent center frequency.
			Dim dTempFadingDoppVelocity As Double	' Holds the value for calculating the equivalent center frequency.
			Dim dTempFadingLOSAOA As Double		' Holds the value for calculating the equivalent center frequency.
			If iUnitNum = -1 Then iUnitNum = UnitNum
			Try
				System.Threading.Monitor.Enter(m_API)
				m_bWasValid = True
				Try
					Select Case sParamID
						Case "PathEnabled"
							If m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).IsEnabled = True Then
								Return "True"
							Else
								Return "False"
							End If
						Case "PathStatus"
							Return APIConv.ModTypeToString(m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).ModType)
						Case "PathFadingDoppFreq"
							dTempValue = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).GetFadingDoppFrequency
							Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
						Case "PathFadingDoppVel"
							dTempValue = ConvToVelocityNonStd(m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).FadingDoppVelocity)
							Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
						Case "PathPhaseShift"
							dTempValue = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).FadingPhaseShift
							Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
						Case "PathFreqShift"
							dTempValue = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).FadingFreqShift
							Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
						Case "PathLOSAOA"
							dTempValue = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).FadingLOSAOA
							Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
						Case "PathLOSDoppler"
							dTempCarrierFreq = m_API.Unit(iUnitNum).Channel(iChanIndex).CarrierFrequency / 1000000
							dTempFadingDoppVelocity = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).FadingDoppVelocity
							' LOS Doppler is velocity times carrier in MHz divided by
							' 1079.2528488, scaled by the cosine of the arrival angle in degrees.
							' 100 km/h at 2000 MHz gives about 185.31, and at 60 degrees half of
							' that, about 92.66.
							dTempValue = dTempFadingDoppVelocity * dTempCarrierFreq / 1079.2528488
							dTempFadingLOSAOA = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).FadingLOSAOA

							dTempValue1 = Math.Cos(dTempFadingLOSAOA * Math.PI / 180.0) * dTempValue
							Return dTempValue1.ToString(APIConst.GetFormatString(sParamID))
						Case "PathRicianK"
							dTempValue = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).FadingRicianK
							Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
						Case "PathFadSpecShape"
							Return APIConv.FadSpecShapeToString(m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).FadingSpectrumShape)
						Case "PathDelayMode"
							Return APIConv.DelayModeToString(m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayMode)
						Case "PathDelayValue"
							Select Case m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayMode
								Case Miroria.WirelessChEmulator.DelayModeType.FIXED_DELAY
									dTempValue = CDbl(ConvDelayStdToNonStd(m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).Delay * 1000000))
									Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
								Case Miroria.WirelessChEmulator.DelayModeType.SLIDING_DELAY
									' Sliding mode reports the span as [min unit, max unit] with
									' two decimals, min and max being Delay minus and plus
									' DelayOscAmpl. A delay of 10 us with amplitude 4 us reads
									' [6.00 us, 14.00 us]; other modes return an empty string.
									strTemp = "[" & _
										CDbl(ConvDelayStdToNonStd((m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).Delay - m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayOscAmpl) * 1000000)).ToString("0.00") & _
										" " & m_sDelayUnit & _
										", " & _
										CDbl(ConvDelayStdToNonStd((m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).Delay + m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayOscAmpl) * 1000000)).ToString("0.00") & _
										" " & m_sDelayUnit & "]"
									Return strTemp
								Case Else
									Return ""
							End Select
						Case "PathDelayMin"
							Select Case m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayMode
								Case Miroria.WirelessChEmulator.DelayModeType.FIXED_DELAY
									Return ""
								Case Miroria.WirelessChEmulator.DelayModeType.SLIDING_DELAY
									Dim dMinDelay As Double = _
										CDbl(ConvDelayStdToNonStd((m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).Delay - m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayOscAmpl) * 1000000))
									Return dMinDelay.ToString(APIConst.GetFormatString(sParamID))
								Case Miroria.WirelessChEmulator.DelayModeType.BIRTH_DEATH_DELAY
									Return ""
							End Select
						Case "PathDelayMax"
							Select Case m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayMode
								Case Miroria.WirelessChEmulator.DelayModeType.FIXED_DELAY
									Return ""
								Case Miroria.WirelessChEmulator.DelayModeType.SLIDING_DELAY
									Dim dMaxDelay As Double = _
										CDbl(ConvDelayStdToNonStd((m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).Delay + m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayOscAmpl) * 1000000))
									Return dMaxDelay.ToString(APIConst.GetFormatString(sParamID))
								Case Miroria.WirelessChEmulator.DelayModeType.BIRTH_DEATH_DELAY
									Return ""
							End Select
						Case "PathDelayFreq"
							dTempValue = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayOscFreq
							Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
						Case "PathDelayPeriod"
							' Period is 2 pi divided by DelayOscFreq; a frequency of 0 gives
							' Infinity under Double division rather than an exception.
							dTempValue = 2 * Math.PI / m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayOscFreq
							Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
						Case "PathRelPathLoss"
							dTempValue = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).RelPathLoss
							Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
						Case "PathLNEnabled"
							' Reported as Yes or No, unlike PathEnabled's True or False; the
							' setter compares against the same words.
							If m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).IsLNEnabled = True Then
								Return "Yes"
							Else
								Return "No"
							End If
						Case "PathLNRate"
							dTempValue = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).LNRate
							Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
						Case "PathLNStdDev"
							dTempValue = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).LNStdDev
							Return dTempValue.ToString(APIConst.GetFormatString(sParamID))
						Case Else
							Throw New ApplicationException("APIInterface.PathParameter.Get:  Unrecognized ParamID='" & sParamID & "'")
					End Select
				Finally
					System.Threading.Monitor.Exit(m_API)
				End Try
			Catch ex As Exception
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, True, ex.ToString, "")
			End Try
		End Get
		Set(ByVal Value As String)
			Dim dTempCarrierFreq As Double		' Holds carrier frequency value to calculate the equivalent center frequency.
			Dim dTempFadingDoppVelocity As Double	' Holds the value for calculating the equivalent center frequency.
			Dim dNonStdMinDelay As Double		'  Holds the minimum delay in the current delay unit.
			Dim dAveDelay As Double				'  Holds the average delay in the current delay units.
			Dim dMinDelay As Double				'  Holds the minumum delay in the current delay units.
			Dim dMaxDelay As Double				'  Holds the maximum delay in the current delay units.
			Dim dNonStdMaxDelay As Double		'  Holds the maximum delay in the current delay unit.
			Dim dDelayOscAmpl As Double			'  Holds the value of the oscillation amplitude for sliding delay.
			If iUnitNum = -1 Then iUnitNum = UnitNum
			Try
				System.Threading.Monitor.Enter(m_API)
				m_bWasValid = True
				m_bIsDirty = True
				m_sCurrParm = sParamID
				Try
					Select Case sParamID
						Case "PathEnabled"
							' Any text other than true, in any case, disables the path.
							If LCase(Value) = "true" Then
								m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).IsEnabled = True
							Else
								m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).IsEnabled = False
							End If
						Case "PathStatus"
							m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).ModType = APIConv.StringToModType(Value)
						Case "PathFadingDoppFreq"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							Dim dNewFreq As Double			'  Create the holder for the new value.
							dNewFreq = CDbl(Value) 			' Get the new value.
							' An unchanged frequency returns early; the enclosing Finally still
							' releases the monitor on m_API.
							If dNewFreq = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).GetFadingDoppFrequency Then
								Return  'The new Doppler Frequency is equal to the existing. Just return because there is nothing to do here.
							End If
							dTempCarrierFreq = m_API.Unit(iUnitNum).Channel(iChanIndex).CarrierFrequency
							' Frequency is turned back into velocity as f times 1079252848.8
							' divided by the carrier in Hz, the inverse of the PathLOSDoppler
							' formula: 185.31 Hz at 2,000,000,000 Hz gives about 100.0. The result
							' is rounded through the velocity format string before it is written.
							dTempFadingDoppVelocity = dNewFreq * 1079252848.8 / dTempCarrierFreq
							Try
								m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).FadingDoppVelocity = CDbl(Format(dTempFadingDoppVelocity, APIConst.GetFormatString("PathFadingDoppVel")))
							Catch ex As Exception
								Dim strTempMessage As String = ex.Message

								Dim dOutput() As Double
								Dim dInput() As Double

								GetPathParameterRanges("PathFadingDoppFreq", iPathIndex, iChanIndex, dInput, dOutput)
								strTempMessage = strTempMessage.Replace(vbCrLf, vbLf)
								strTempMessage = strTempMessage.Replace(vbCr, vbLf)
								Dim DescRange As String() = strTempMessage.Split(CChar(vbLf))
								DescRange(2) = (dInput(0).ToString & " to " & dOutput(0).ToString)
								DescRange(3) = (dInput(1).ToString & " to " & dOutput(1).ToString)
								DescRange(4) = ("Parameter name: SR5500_PathFadDoppFrequency")
								DescRange(5) = ("Actual value was " & dNewFreq.ToString)
								strTempMessage = ""
								For i As Integer = 0 To DescRange.Length - 1
									strTempMessage = strTempMessage & DescRange(i) & vbLf
								Next
								strTempMessage = strTempMessage & vbLf
								Throw New ApplicationException(strTempMessage, ex)
							End Try
						Case "PathFadingDoppVel"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).FadingDoppVelocity = ConvToVelocityStd(CDbl(Value))
						Case "PathPhaseShift"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).FadingPhaseShift = CDbl(Value)
						Case "PathFreqShift"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).FadingFreqShift = CDbl(Value)
						Case "PathLOSAOA"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).FadingLOSAOA = CDbl(Value)
						Case "PathLOSDoppler"
							Throw New ReadOnlyParameterException("LOS Doppler (Hz) is read-only.")
						Case "PathRicianK"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).FadingRicianK = CDbl(Value)
						Case "PathFadSpecShape"
							m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).FadingSpectrumShape = APIConv.StringToFadSpecShape(Value)
						Case "PathDelayMode"
							' The mode is written first, then the delays remembered for that mode
							' (seconds) are restored from m_DelayVals; birth-death restores
							' nothing. After a reset these remembered values are 0.
							m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayMode = APIConv.StringToDelayMode(Value)
							Select Case APIConv.StringToDelayMode(Value)
								Case Miroria.WirelessChEmulator.DelayModeType.FIXED_DELAY
									m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).Delay = CDbl(m_DelayVals(iUnitNum).Chan(iChanIndex).Path(iPathIndex).FixedDelay)
								Case Miroria.WirelessChEmulator.DelayModeType.SLIDING_DELAY
									m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).Delay = CDbl(m_DelayVals(iUnitNum).Chan(iChanIndex).Path(iPathIndex).SlidingDelay)
									m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayOscAmpl = CDbl(m_DelayVals(iUnitNum).Chan(iChanIndex).Path(iPathIndex).SlidingDelayAmpl)
								Case Miroria.WirelessChEmulator.DelayModeType.BIRTH_DEATH_DELAY
							End Select
						Case "PathDelayValue"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							' Input goes from DelayUnit to microseconds to seconds: 3 km gives 3 /
							' 0.3 = 10 us. It is stored as 1e-5 s both in the library and as the
							' remembered fixed delay.
							m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).Delay = CDbl(ConvDelayNonStdToStd(CDbl(Value))) / 1000000
							m_DelayVals(iUnitNum).Chan(iChanIndex).Path(iPathIndex).FixedDelay = CDbl(ConvDelayNonStdToStd(CDbl(Value))) / 1000000
						Case "PathDelayMin"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							' Get the current entry value.
							dNonStdMinDelay = CDbl(ConvDelayNonStdToStd(CDbl(Value)))
							' Check to make sure it is not negative.
							If dNonStdMinDelay < 0 Then
								Throw New ParameterOutOfRangeException("Value must be positive.")
							End If
							'  Calculate the current average delay.
							dAveDelay = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).Delay * 1000000
							'  Calculate the current delay oscillation amplitude.
							dDelayOscAmpl = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayOscAmpl * 1000000

							'  calculate the current maximum delay and assign it to dMaxDelay
							dMaxDelay = dAveDelay + dDelayOscAmpl

							'  Check to see if the new minimum delay value exceeds the maximum.
							If dNonStdMinDelay > dMaxDelay Then
								Throw New ParameterOutOfRangeException("Value not valid.  The Minimum Delay Value [" _
								 & dNonStdMinDelay.ToString("0.0000") _
								 & "] can not be set beyond the Maximum Delay Value [" _
								 & dMaxDelay.ToString("0.0000") _
								 & "].")
							End If

							'  Change the delay and delay oscillation aplitude values
							'  to correspond to the new minimum
							m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).Delay = (dMaxDelay + dNonStdMinDelay) / 2 / 1000000
							m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayOscAmpl = (dMaxDelay - dNonStdMinDelay) / 2 / 1000000
							' Mirrors the new centre and amplitude for later mode switches. With
							' delay 10 us and amplitude 4 us the maximum is 14; a new minimum of 2
							' gives centre 8 us and amplitude 6 us, and the maximum stays 14.
							m_DelayVals(iUnitNum).Chan(iChanIndex).Path(iPathIndex).SlidingDelay = (dMaxDelay + dNonStdMinDelay) / 2 / 1000000
							m_DelayVals(iUnitNum).Chan(iChanIndex).Path(iPathIndex).SlidingDelayAmpl = (dMaxDelay - dNonStdMinDelay) / 2 / 1000000

						Case "PathDelayMax"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)

							dNonStdMaxDelay = CDbl(ConvDelayNonStdToStd(CDbl(Value)))
							'  Calculate the current average delay.
							dAveDelay = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).Delay * 1000000
							'  Calculate the current delay oscillation amplitude.
							dDelayOscAmpl = m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayOscAmpl * 1000000

							'  calculate the current minimum delay and assign it to dMinDelay
							dMinDelay = dAveDelay - dDelayOscAmpl

							' The new maximum is range-checked in microseconds, first against 0 to
							' 2000 and then against the current minimum. With delay 10 us and
							' amplitude 4 us the minimum is 6, and a new maximum of 20 gives
							' centre 13 us and amplitude 7 us.
							If dNonStdMaxDelay < 0 Or dNonStdMaxDelay > 2000 Then
								Throw New ParameterOutOfRangeException("Parameter out of range.  Valid range is 0 to 2000.0")
							End If

							If dNonStdMaxDelay < dMinDelay Then
								Throw New ParameterOutOfRangeException("Parameter out of range.  Valid range is " & CStr(dMinDelay) & " to 2000.0")
							End If

							'  Change the delay and delay oscillation aplitude values
							'  to correspond to the new maximum
							m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).Delay = (dNonStdMaxDelay + dMinDelay) / 2 / 1000000
							m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayOscAmpl = (dNonStdMaxDelay - dMinDelay) / 2 / 1000000
							m_DelayVals(iUnitNum).Chan(iChanIndex).Path(iPathIndex).SlidingDelay = (dNonStdMaxDelay + dMinDelay) / 2 / 1000000
							m_DelayVals(iUnitNum).Chan(iChanIndex).Path(iPathIndex).SlidingDelayAmpl = (dNonStdMaxDelay - dMinDelay) / 2 / 1000000
						Case "PathDelayFreq"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).DelayOscFreq = CDbl(Value)
						Case "PathDelayPeriod"
							Throw New ReadOnlyParameterException("Delay Period (sec) is read-only.")
						Case "PathRelPathLoss"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).RelPathLoss = CDbl(Value)
						Case "PathLNEnabled"
							' Only yes, in any case, enables log-normal on the path; any other
							' text disables it.
							If LCase(Value) = "yes" Then
								m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).IsLNEnabled = True
							Else
								m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).IsLNEnabled = False
							End If
						Case "PathLNRate"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).LNRate = CDbl(Value)
						Case "PathLNStdDev"
							If Not IsNumeric(Value) Then Throw New ValueNotNumericException(Value.ToString)
							m_API.Unit(iUnitNum).Channel(iChanIndex).Path(iPathIndex).LNStdDev = CDbl(Value)
						Case Else
							Throw New ApplicationException("APIInterface.PathParameter.Set:  Unrecognized ParamID='" & sParamID & "'")
					End Select
				Finally
					System.Threading.Monitor.Exit(m_API)
				End Try
			Catch ex As ParameterOutOfRangeException
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, False, "", "")
			Catch ex As ValueNotNumericException
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(iUnitNum, "The value: " & ex.Message & " is not numeric.  This parameter requires a numeric value.", False, "", "")
			Catch ex As ReadOnlyParameterException
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, False, "", "")
			Catch ex As Exception
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, True, ex.ToString, "")
			End Try
		End Set
	End Property

	''' <summary>
	''' Correlation settings for a unit and for the suite. Coefficients are read one at a time by
	''' iArrayIndex but written as a whole vector in one tab-separated string. Suite-level IDs
	''' ignore iUnitNum apart from error reporting.
	''' </summary>
	Public Property CorrParameter(ByVal sParamID As String, Optional ByVal iArrayIndex As Integer = -1, Optional ByVal iUnitNum As Integer = -1) As String
		Get
			Dim dCorCofValue As Double			'  Use dto hold the correlation coeficient value.

			If iUnitNum = -1 Then iUnitNum = UnitNum
			Dim bRetVal As Boolean

			Try
				System.Threading.Monitor.Enter(m_API)
				m_bWasValid = True
				Try
					Select Case sParamID
						Case "AWGNsCorCofValInstrument"
							dCorCofValue = m_API.Unit(iUnitNum).Correlation.AWGNCorrParam(iArrayIndex)
							Return dCorCofValue.ToString(APIConst.GetFormatString(sParamID))
						Case "AWGNsCorrStatusInstrument"
							bRetVal = m_API.Unit(iUnitNum).Correlation.IsAWGNCorrValid
							Return bRetVal.ToString
						Case "ChansCorCofVal"
							dCorCofValue = m_API.Unit(iUnitNum).Correlation.CorrelationParam(iArrayIndex)
							Return dCorCofValue.ToString(APIConst.GetFormatString(sParamID))
						Case "ChansCorrStatus"
							bRetVal = m_API.Unit(iUnitNum).Correlation.IsCorrelationValid
							Return bRetVal.ToString
						Case "SuiteCorrStatus"
							bRetVal = m_API.SuiteCorrelation.IsSuiteCorrValid		'Suite correlation validity
							Return bRetVal.ToString
						Case "ChansCorrMode"
							Return APIConv.CorrChansModeToString(m_API.Unit(iUnitNum).Correlation.RayleighCorrMode)
						Case "CorrModeSuite"
							Return APIConv.SuiteCorrelationModeToString(m_API.SuiteCorrelation.CorrMode)
						Case "CorrTypeSuite"
							Return APIConv.SuiteCorrelationTypeToString(m_API.SuiteCorrelation.SuiteCorrType)
						Case Else
							Throw New ApplicationException("APIInterface.Parameter.Get:  Unrecognized ParamID='" & sParamID & "'")
					End Select
				Finally
					System.Threading.Monitor.Exit(m_API)
				End Try
			Catch ex As Exception
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, True, ex.ToString, "")
			End Try
		End Get
		Set(ByVal Value As String)
			Dim iArrayDex As Integer			'  A counter.
			Dim dArrayVal() As Double
			Dim iArrayMax As Integer
			Dim strTemp() As String
			Dim dTemp() As Double												'  Used to hold the run value.
			Dim iTempMax As Integer				'  Holds the maximum element index.
			Dim strTempArray() As String					'  Holds the segmented parameter list
			Dim iTempArrayDex As Integer			'  used as the index counter for the array loop.

			If iUnitNum = -1 Then iUnitNum = UnitNum
			Try
				System.Threading.Monitor.Enter(m_API)
				m_bWasValid = True
				m_bIsDirty = True
				m_sCurrParm = sParamID
				Try
					Select Case sParamID
						Case "AWGNsCorCofValInstrument"
							' Split on tab characters; at most 28 values (indices 0 to 27) are
							' used, and a longer list shows a message box and is cut to the first
							' 28. A non-numeric entry throws ValueNotNumericException, reported
							' with details by the general handler.
							strTemp = Value.Split(Chr(9))
							If strTemp.Length - 1 > 27 Then
								Windows.Forms.MessageBox.Show("You have more than four(4) SR5500 units" & vbCrLf & _
									"We can only suppor up to 4 units" & vbCrLf & _
									"Note: You have to put ',' between string of correlation values and also you have to parse 'all the correlation values' each time that you are parsing a correlation value", _
									 "Coding Error", _
									 MessageBoxButtons.OK, _
									 MessageBoxIcon.Error)
								iArrayMax = 27
							Else
								iArrayMax = strTemp.Length - 1
							End If
							ReDim dArrayVal(iArrayMax)
							For iArrayDex = 0 To iArrayMax
								If Not IsNumeric(strTemp(iArrayDex)) Then Throw New ValueNotNumericException("You should enter an integer " & strTemp(iArrayDex).ToString)
								dArrayVal(iArrayDex) = CDbl(strTemp(iArrayDex))
							Next
							m_API.Unit(iUnitNum).Correlation.AWGNCorrVec = dArrayVal

						Case "AWGNsCorrStatusInstrument"
							Throw New ReadOnlyParameterException("CORR_AWGNS_ISVALID is Read-Only Boolean parameter.")
						Case "ChansCorCofVal"
							' Same parsing and 28-value limit as the AWGN vector; this first ReDim
							' is replaced by the sized one after the split.
							ReDim dTemp(27)
							strTempArray = Value.Split(Chr(9))
							If strTempArray.Length - 1 > 27 Then
								Windows.Forms.MessageBox.Show("You have more than four(4) SR5500 units" & vbCrLf & _
									"We can only suppor up to 4 units" & vbCrLf & _
									"Note: You have to put ',' between string of correlation values and also you have to parse 'all the correlation values' each time that you are parsing a correlation value", _
									 "Coding Error", _
									 MessageBoxButtons.OK, _
									 MessageBoxIcon.Error)
								iTempMax = 27
							Else
								iTempMax = strTempArray.Length - 1
							End If
							ReDim dTemp(iTempMax)
							For iTempArrayDex = 0 To iTempMax
								If Not IsNumeric(strTempArray(iTempArrayDex)) Then Throw New ValueNotNumericException("You should enter an integer " & strTempArray(iTempArrayDex).ToString)
								dTemp(iTempArrayDex) = CDbl(strTempArray(iTempArrayDex))
							Next
							m_API.Unit(iUnitNum).Correlation.CorrelationVec = dTemp
						Case "ChansCorrStatus"
							Throw New ReadOnlyParameterException("CORR_CHANS_ISVALID is Read-Only Boolean parameter.")
						Case "SuiteCorrStatus"
							Throw New ReadOnlyParameterException("SUITE_CHANS_ISVALID is Read-Only Boolean parameter.")
						Case "ChansCorrMode"
							m_API.Unit(iUnitNum).Correlation.RayleighCorrMode = APIConv.StringToCorrChansMode(Value)
						Case "CorrModeSuite"
							m_API.SuiteCorrelation.CorrMode = APIConv.StringToSuiteCorrelationMode(Value)
						Case "CorrTypeSuite"
							m_API.SuiteCorrelation.SuiteCorrType = APIConv.StringToSuiteCorrelationType(Value)
						Case Else
							Throw New ApplicationException("APIInterface.Parameter.Set:  Unrecognized ParamID='" & sParamID & "'")
					End Select
				Finally
					System.Threading.Monitor.Exit(m_API)
				End Try
			Catch ex As ReadOnlyParameterException
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, False, "", "")
			Catch ex As Exception
				m_bWasValid = False
				Utilities.MiroriaErrorMessage(iUnitNum, ex.Message, True, ex.ToString, "")
			End Try
		End Set
	End Property

	''' <summary>
	''' Read-only subset for periodic polling. Unlike the other accessors it neither locks m_API nor
	''' touches WasValid. An unknown ID shows a message box and returns Nothing, and other errors
	''' are reported with a fixed text.
	''' </summary>
	Public ReadOnly Property RealTimeNeededeParamers(ByVal sParamID As String, Optional ByVal iChanIndex As Integer = 0, Optional ByVal iUnitNum As Integer = -1) As String
		'----------------------------------
		' VERY IMPORTANT NOTES !!!!!!!!!!!
		'----------------------------------
		' Since sync functions are implemented with timer
		' there is a Timer function to handle the time ticks
		' and get the Realtime Values from the API.
		' So you will receive a call back from the API object
		' to this function whenever your are in SUITE_CONNECTED Mode
		' and you can use the SuiteSync Function to make the
		' units synchronized.

		' READ THIS !!!!!!!!!

		' When synchroneous Function are implemented as Function or Sub
		' Procedures, you have to call back the Get or Set Functions
		' explicitly in order to retrieve the Latest Value or Parameter

		' READ THIS !!!!!!!!!

		Get
			Dim bRetVal As Boolean						' used to return the value as a bool
			Dim dTemp As Double							' Used to hold a double for conversion to string.
			If iUnitNum = -1 Then iUnitNum = UnitNum
			Try
				Select Case sParamID
					Case "ChanMeasType"		' Get the latest value of Crtitical Parameters Form the m_API
						Return APIConv.MeasTypeToString(m_API.Unit(iUnitNum).Channel(iChanIndex).MeasMode)
					Case "InterfMode"
						Return APIConv.InterfModeToString(m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.Mode)
					Case "InterfPowerUnits"
						Return APIConv.InterfPowUnitsToString(m_Interf(iChanIndex, iUnitNum).PowerUnits)
					Case "InterfCNRatio"
						dTemp = CDbl(m_API.Unit(iUnitNum).Channel(iChanIndex).Interferer.CToIRatio)
						Return dTemp.ToString(APIConst.GetFormatString(sParamID))
					Case "InterfReceiverBandWidth"
						dTemp = CDbl(m_API.Unit(iUnitNum).Channel(iChanIndex).ReceiverBandwidth / 1000000)
						Return dTemp.ToString(APIConst.GetFormatString(sParamID))
					Case "InterfBitRate"
						dTemp = CDbl(m_Interf(iChanIndex, iUnitNum).BitRate / 1000)
						Return dTemp.ToString(APIConst.GetFormatString(sParamID))
					Case "NumberOfChannels"
						Return CStr(m_API.Unit(iUnitNum).NumChannels)
					Case "IsConnected"
						Return CStr(m_API.Unit(iUnitNum).Comm.IsConnected)
					Case "SuiteIsConnected"
						If m_API.SuiteConnectionState = Miroria.WirelessChEmulator.SuiteConnectionStateType.SUITE_CONNECTED Then
							bRetVal = True
						Else
							bRetVal = False
						End If
						Return bRetVal.ToString
					Case Else
						System.Windows.Forms.MessageBox.Show(sParamID & " Does not exist in RealTimeNeededeParamers.")
				End Select
			Catch ex As Exception
				Utilities.MiroriaErrorMessage(iUnitNum, "Error in RealTimNeededeParamers", True, ex.ToString, "")
			End Try
		End Get
	End Property

	''' <summary>
	''' Returns the fixed list of allowed values for enumerated IDs from APIList; the unit number is
	''' used only when reporting an unknown ID, which comes with the current stack trace and returns
	''' Nothing.
	''' </summary>
	Public ReadOnly Property ParameterList(ByVal sParamID As String, Optional ByVal iUnitNum As Integer = -1) As String()
		' This property takes a paremeter id and returns a list of the possible
		' values.  It should be called before calls to the set property, so that
		' values returned will be valid setting values.
		Get
			If iUnitNum = -1 Then iUnitNum = UnitNum
			Select Case sParamID
				Case "PathEnabled"
					Return APIList.TrueFalseList()
				Case "PathStatus"
					Return APIList.ModTypeList()
				Case "PathFadSpecShape"
					Return APIList.FadSpecShapeList()
				Case "PathDelayMode"
					Return APIList.DelayModeList()
				Case "PathLNEnabled"
					Return APIList.YesNoList()
				Case "FaderASAIsValid"
					Return APIList.YesNoList()
				Case "InterfAWGNBandWidth"
					Return APIList.AWGNBandwidthList()
				Case "InterfMode"
					Return APIList.InterfModeList()
				Case "InterfPowerUnits"
					Return APIList.InterfPowerUnitsList()
				Case "ChanBypassed"
					Return APIList.TrueFalseList()
				Case Else
					Utilities.MiroriaErrorMessage(iUnitNum, "APIInterface.ParameterList(): Unrecognized ParamID='" & sParamID & "'", True, Environment.StackTrace, "")
			End Select
		End Get
	End Property

	'**********************************************************************
	'* Public Procedure: DisableParamDownload
	'*
	'* Abstract: Wrapper function to protect parameter downloads during 
	'*           saveimage.
	'*
	'* Parameter List: iUnitNum: Standard fader API unit number
	'*
	'* Returns: Nothing
	'*
	'**********************************************************************
	Public Sub DisableParamDownload(Optional ByVal iUnitNum As Integer = -1)
		If Debug_bIgnorDisableEnableParamDownload = True Then Exit Sub
		If iUnitNum = -1 Then
			iUnitNum = UnitNum
		End If
		Try
			' Only a connected unit is told to stop downloading; a disconnected unit is left
			' alone. Errors here are reported, whereas EnableParamDownload lets them propagate.
			If m_API.Unit(iUnitNum).Comm.IsConnected Then
				Utilities.Trace(iUnitNum, True, "GUI: APIInterface.DisableParamDownload: Calling DisableParamDownload", TraceLevels.Medium)
				m_API.Unit(iUnitNum).DisableParamDownload()
			End If
		Catch ex As Exception
			Utilities.MiroriaErrorMessage(iUnitNum, "Error in DisableParamDownload", True, ex.ToString, "")
		End Try
	End Sub

	'**********************************************************************
	'* Public Procedure: EnableParamDownload
	'*
	'* Abstract: Wrapper function to protect parameter downloads during 
	'*           saveimage.
	'*
	'* Parameter List: iUnitNum: Standard fader API unit number
	'*
	'* Returns: Nothing
	'*
	'**********************************************************************
	Public Sub EnableParamDownload(Optional ByVal iUnitNum As Integer = -1)
		If Debug_bIgnorDisableEnableParamDownload = True Then Exit Sub

		If iUnitNum = -1 Then
			iUnitNum = UnitNum
		End If
		' Counterpart of DisableParamDownload with the same connection check; it has no Try, so an
		' exception reaches the caller.
		If m_API.Unit(iUnitNum).Comm.IsConnected Then
			Utilities.Trace(iUnitNum, True, "GUI: APIInterface.EnableParamDownload: Calling EnableParamDownload", TraceLevels.Medium)
			m_API.Unit(iUnitNum).EnableParamDownload()
		End If
	End Sub

	'**********************************************************************
	'* Public Procedure: EnqueueAndSendCmd
	'*
	'* Abstract: Wrapper function Like the API fucntion with same name 
	'*           to protect parameter downloads during 
	'*           saveimage.
	'*
	'* Parameter List: cmd   : Standard fader API 
	'*                 iUnitNum: Standard fader API unit number
	'*
	'* Returns: Response string of the command
	'*
	'**********************************************************************
	Public Function EnqueueAndSendCmd(ByVal cdm As String, Optional ByVal iUnitNum As Integer = -1) As String
		If iUnitNum = -1 Then iUnitNum = UnitNum
		Try
			' Sends through the concrete unit type; on failure the error is reported and the
			' function returns Nothing instead of a response.
			Return CType(m_API.Unit(iUnitNum), Miroria.WirelessChEmulator.SR5500).EnqueueAndSendCmd(cdm)
		Catch ex As Exception
			Utilities.MiroriaErrorMessage(iUnitNum, "The following error occurred prior to EnqueueAndSendCmd." & vbCrLf & _
								   "Error=" & ex.Message, True, ex.ToString, "")
		End Try
	End Function

	''' <summary>
	''' Returns True without calling Sync when fewer than two units exist or the suite is already in
	''' sync; otherwise it returns the result of Sync as text, or False after an exception.
	''' </summary>
	Public Function SuiteSync() As String
		Dim sTmp As String = "False"
		' added the following to avoid unneeded sync in suite unless more than one SR5500 is present
		If NumberOfUnits < 2 Then
			Return "True"
		End If
		Try
			SyncLock m_API
				m_bWasValid = True
				Try
					' A MiroriaException from Sync is shown and "False" is returned, while
					' WasValid stays True.
					If m_API.IsInSync = False Then
						sTmp = m_API.Sync.ToString			' No need to modify return value.
					Else
						Return "True"
					End If
				Catch exp As Miroria.WirelessChEmulator.Errors.MiroriaException
					Utilities.MiroriaErrorMessage(-1, exp.Message, True, exp.ToString, "")
				End Try
			End SyncLock
		Catch ex As Exception
			m_bWasValid = False
			Utilities.MiroriaErrorMessage(-1, ex.Message, True, ex.ToString, "")
		End Try
		Return sTmp
	End Function

	''' <summary>
	''' Like SuiteSync, but always calls Sync(False), skipping both the unit-count check and the
	''' in-sync check.
	''' </summary>
	Public Function SuiteSyncDebug() As String
		Dim sTmp As String = "False"
		Try
			SyncLock m_API
				m_bWasValid = True
				Try
					sTmp = m_API.Sync(False).ToString			' No need to modify return value.
				Catch exp As Miroria.WirelessChEmulator.Errors.MiroriaException
					Utilities.MiroriaErrorMessage(-1, exp.Message, True, exp.ToString, "")
				End Try
			End SyncLock
		Catch ex As Exception
			m_bWasValid = False
			Utilities.MiroriaErrorMessage(-1, ex.Message, True, ex.ToString, "")
		End Try
		Return sTmp
	End Function

	Public Function SuiteUnsync() As String
		Dim bTempVal As Boolean = False
		Try
			SyncLock m_API
				m_bWasValid = True
				Try
					' "True" means the suite is not in sync afterwards, whether or not Unsync
					' was needed. A MiroriaException is shown as raw text and "False" is
					' returned.
					If m_API.IsInSync Then m_API.Unsync()
					bTempVal = True			' No need to modify return value.
				Catch exp As Miroria.WirelessChEmulator.Errors.MiroriaException
					Dim inputValue As String
					inputValue = exp.ToString
					MessageBox.Show(inputValue)
				End Try
			End SyncLock
		Catch ex As Exception
			m_bWasValid = False
			Utilities.MiroriaErrorMessage(-1, ex.Message, True, ex.ToString, "")
		End Try
		Return CStr(bTempVal)
	End Function

	''' <summary>
	''' Asks the hardware manager to save the unit's channel settings;
	''' RestoreChannelsAfterFadingProfileRecall for the same unit puts them back.
	''' </summary>
	Public Sub StoreChannelsForFadingProfileRecall(Optional ByVal iUnitNum As Integer = -1)
		If iUnitNum = -1 Then iUnitNum = UnitNum
		Try
			m_HardwareManager.StoreChannelSettings(iUnitNum)
		Catch ex As Exception
			Utilities.MiroriaErrorMessage(iUnitNum, "The following error occurred prior to recalling the Fading Profile." & vbCrLf & _
								   "Error=" & ex.Message, True, ex.ToString, "")
		End Try
	End Sub

	''' <summary>
	''' Restores what StoreChannelsForFadingProfileRecall saved for the unit; errors are reported,
	''' not thrown.
	''' </summary>
	Public Sub RestoreChannelsAfterFadingProfileRecall(Optional ByVal iUnitNum As Integer = -1)
		If iUnitNum = -1 Then iUnitNum = UnitNum
		Try
			m_HardwareManager.RestoreChannelSettings(iUnitNum)
		Catch ex As Exception
			Utilities.MiroriaErrorMessage(iUnitNum, "The following error occurred while attempting to restore the channel" & vbCrLf & _
								   "settings after recalling the Fading Profile." & vbCrLf & _
								   "Error=" & ex.Message, True, ex.ToString, "")
		End Try
	End Sub

#End Region

#Region " Private Functions "

	''' <summary>
	''' Turns a unit's coupled-parameter event into a user message. A global switch drops every
	''' event, and the one-shot field drops just the next one. When the unit's options disable these
	''' messages, only correlation events still refresh the status bar. Otherwise the parameter name
	''' is matched case-insensitively, some cases refresh views, and any message built is shown once
	''' at the end.
	''' </summary>
	Private Sub Handle_OnCoupledParamChange(ByVal sender As Object, ByVal args As CoupledParamEventArgs)
		Dim strMessage As String		' Holds the message returned by the message to be passed to the MessageBox.
		Dim MyLowFreq() As Double		' Holds the minimum output level for reference when needed.
		Dim MyHighFreq() As Double		' Holds the maximum output level for reference when needed.

		If MainMod.CoupledParamMessageIgnoreCopletely Then Exit Sub
		' Check to see if the coupled parameter message should be ignored once.
		If m_localAPI_IgnoreCoupledParamMessage Then
			m_localAPI_IgnoreCoupledParamMessage = False
			Exit Sub
		End If
		If ConfigOptions(args.FaderNum).DisplayCoupledParameterMessage = False Then
			If LCase(args.Parameter) = LCase("Channel Correlation") Or LCase(args.Parameter) = LCase("AWGN Correlation") Then
				MainForm.refreshStatusBar()
			End If
		Else
			Select Case LCase(args.Parameter)
				Case LCase("Fading Doppler Frequency")
					' A Doppler change is reported only right after a carrier-frequency set, and
					' only for a path that is enabled and not CW.
					If m_sCurrParm = "ChanCarrierFreq" Then
						If m_API.Unit(args.FaderNum).Channel(args.ChannelNum).Path(args.PathNum).IsEnabled = True _
							And m_API.Unit(args.FaderNum).Channel(args.ChannelNum).Path(args.PathNum).ModType <> Miroria.WirelessChEmulator.ModulationType.CW Then
							strMessage = "The change to Carrier Frequency has caused Fading Doppler Frequency changes to faded paths."
						End If
					End If
				Case LCase("Fading Frequency Shift")
					strMessage = "The Frequency Shift settings for effected paths have changed." & vbCrLf & _
						"Changes to Fading Doppler settings have caused the range for Frequency Shift" & vbCrLf & _
						"to change requiring the previous setting to be altered to the nearest range boundary."
					If MainForm.CurrentView = frmMain.ViewTypes.TableView Then
						' Grid rows are path number + 1; column 5 is refreshed in both channel
						' grids, and only while the table view is current.
						CType(MainForm.CurrentChild, frmViewTable).GridCh1.RefreshCell(args.PathNum + 1, 5)
						CType(MainForm.CurrentChild, frmViewTable).GridCh2.RefreshCell(args.PathNum + 1, 5)
					End If

				Case LCase("Interferer Mode")
					If m_API.Unit(args.FaderNum).Channel(args.ChannelNum).Interferer.Mode = Miroria.WirelessChEmulator.InterfererModeType.AWGN_OFF Then
						' When AWGN was switched off and the message starts with hardware, the
						' output-level range is fetched to quote the upper limit. That text is
						' reported as an error here and, being non-empty, again as a coupled
						' message at the end.
						If args.Message.IndexOf("hardware") = 0 Then
							GetChannelParameterRanges("ChanSetOutputLevel", args.ChannelNum, MyLowFreq, MyHighFreq)
							If MyHighFreq Is Nothing Then
								strMessage = "Composite Channel Output Power has exceeded limits and has caused AWGN to be disabled."
							Else
								Dim strTempMin As String = MyHighFreq(0).ToString(APIConst.GetFormatString("ChanSetOutputLevel"))
								strMessage = "Composite Channel Output Power may not exceed " & strTempMin & " dBm." & vbCrLf & _
								"Setting carrier power to " & strTempMin & " dBm has therefore caused AWGN to be disabled."
							End If
							Utilities.MiroriaErrorMessage(args.FaderNum, strMessage, False, "", "")
						Else
							strMessage = args.Message
						End If
						If MainForm.CurrentView = frmMain.ViewTypes.InterferenceEditor Then
							MainForm.RefreshView()
						End If
					End If
				Case LCase("Interferer Bandwidth")
					strMessage = "The AWGN source bandwidth setting has changed." & vbCrLf & _
						"Changes to RBW have caused the range of this parameter to be changed" & vbCrLf & _
						"requiring the previous setting to be altered to the closest value larger than the RBW."
				Case LCase("C/I")
					strMessage = " The C/N Ratio setting has been changed. Changes to channel parameters have" & vbCrLf & _
					"caused the range of this parameter to be changed requiring the previous setting to be altered." & vbCrLf & _
					args.Message
				Case LCase("SetOutputLevel")
					Dim strChan As String
					' Channel index 0 is labelled 1 and any other index 2.
					If args.ChannelNum = 0 Then
						strChan = "1"
					Else
						strChan = "2"
					End If
					If args.Message.IndexOf("Output Level Offset") <> -1 Then
						strMessage = " Output Level Offset has been changed the Set Output Power of channel " & _
						strChan & " and has caused the value of the Set Output Level parameter to change in response." & vbCrLf & _
						" The value has been adjusted accordingly."
					ElseIf args.Message.IndexOf("Log Normal") <> -1 Then
						strMessage = " Log Normal has been changed on one or more paths on channel " & _
						strChan & " and has caused the value of the Set Output Level parameter to change in response." & vbCrLf & _
						" The value has been adjusted accordingly."
					ElseIf args.Message.IndexOf("Crest Factor") <> -1 Then
						' Expects args.Message to contain "changed to" followed by at least five
						' characters. The text from the last "changed to" onward is quoted, and
						' the five characters after it become the new limit: "changed to 12.50"
						' gives " 12.5". Without the phrase, Substring receives -1 and throws.
						strMessage = " Set Output Power Level of Channel " & strChan & " " & args.Message.Substring(args.Message.LastIndexOf("changed to"), args.Message.Length - args.Message.LastIndexOf("changed to")) & vbCrLf & _
						" The upper limit of Set Output Power Level of Channel " & strChan & " is changed to " & args.Message.Substring(args.Message.LastIndexOf("changed to") + "changed to".Length, 5) & "."
					End If
					MainForm.RefreshSetValues(args.ChannelNum)
					UILock = True
					UILock = False
				Case LCase("Channel Correlation")
					MainForm.refreshStatusBar()
				Case LCase("AWGN Correlation")
					MainForm.refreshStatusBar()
				Case LCase("Channel Input Level")
					Dim strChan As String
					If args.ChannelNum = 0 Then
						strChan = "1"
					Else
						strChan = "2"
					End If
					strMessage = " Set Input Power Level of Channel " & strChan & " " & args.Message.Substring(args.Message.LastIndexOf("changed to"), args.Message.Length - args.Message.LastIndexOf("changed to")) & vbCrLf & _
					" The upper limit of Set Input Power Level of Channel " & strChan & " is changed to " & args.Message.Substring(args.Message.LastIndexOf("changed to") + "changed to".Length, 5) & "."
				Case LCase("Carrier Frequency")
					strMessage = args.Message
					' Only the first matching literal is replaced, tested in the order shown; the
					' rest of the library message is passed through unchanged.
					If strMessage.IndexOf("4100000000") <> -1 Then
						strMessage = strMessage.Replace("4100000000", "new upper frequency")
					ElseIf strMessage.IndexOf("900000000") <> -1 Then
						strMessage = strMessage.Replace("900000000", "new lower frequency")
					ElseIf strMessage.IndexOf("3500000000") <> -1 Then
						strMessage = strMessage.Replace("3500000000", "new middle frequency")
					End If
				Case LCase("RF Frequency Mode")
					strMessage = args.Message
			End Select
			' strMessage is Nothing when no case set it; VB string comparison treats Nothing as
			' empty, so nothing is shown. The unit label is one-based.
			If strMessage <> "" Then
				Utilities.CoupledParamMessage(strMessage, args.FaderNum, "Unit " & (args.FaderNum + 1).ToString)
			End If
		End If
	End Sub

	''' <summary>
	''' Suite-level counterpart: correlation mode and validity events refresh the status bar and
	''' forward the library's message for all units; any other suite event leaves strMessage Nothing
	''' and shows nothing.
	''' </summary>
	Private Sub Handle_OnSuiteCoupledParamChange(ByVal sender As Object, ByVal args As CoupledParamEventArgs)
		Dim strMessage As String
		Select Case LCase(args.Parameter)
			Case LCase("Suite Correlation Mode")
				MainForm.refreshStatusBar()
				strMessage = args.Message
			Case LCase("Suite Correlation Validity")
				MainForm.refreshStatusBar()
				strMessage = args.Message
		End Select
		If strMessage <> "" Then
			Utilities.CoupledParamSuiteMessage(strMessage, "All Units")
		End If
	End Sub

	''' <summary>
	''' Converts a delay in DelayUnit to microseconds by dividing by that unit's amount per
	''' microsecond: 3 km / 0.3 = 10 us, 984 ft / 984 = 1 us. An unknown unit shows a message box,
	''' and with no Return reached the function yields 0.
	''' </summary>
	Private Function ConvDelayNonStdToStd(ByVal dDelay As Double) As Double
		Select Case m_sDelayUnit
			Case "us"
				Return dDelay
			Case "km"
				Return dDelay / 0.3
			Case "mi"
				Return dDelay / 0.186
			Case "m"
				Return dDelay / 300.0
			Case "ft"
				Return dDelay / 984
			Case Else
				MessageBox.Show("This unit does not exist")
		End Select
	End Function

	''' <summary>
	''' Inverse of ConvDelayNonStdToStd: multiplies microseconds by the same factor, so 10 us reads
	''' 3 in km or 3000 in m; an unknown unit also yields 0.
	''' </summary>
	Private Function ConvDelayStdToNonStd(ByVal dDelay As Double) As Double
		Select Case m_sDelayUnit
			Case "us"
				Return dDelay
			Case "km"
				Return dDelay * 0.3
			Case "mi"
				Return dDelay * 0.186
			Case "m"
				Return dDelay * 300.0
			Case "ft"
				Return dDelay * 984
			Case Else
				MessageBox.Show("This unit does not exist")
		End Select
	End Function

	''' <summary>
	''' Converts a velocity in VelocityUnit to km/h: 60 mi/h times 1.6093 is about 96.56, and 10 m/s
	''' times 3.6 is 36. An unknown unit yields 0 after a message box.
	''' </summary>
	Private Function ConvToVelocityStd(ByVal dVelocity As Double) As Double
		Select Case m_sVelocityUnit
			Case "km/h"
				Return dVelocity
			Case "mi/h"
				Return CDbl(dVelocity * 1.6093)
			Case "m/s"
				Return CDbl(dVelocity * 3.6)
			Case "ft/s"
				Return CDbl(dVelocity * 1.09728)
			Case Else
				MessageBox.Show("This unit does not exist")
		End Select
	End Function

	''' <summary>
	''' Converts km/h back to VelocityUnit: 36 km/h / 3.6 = 10 m/s. ft/s multiplies by 0.9113 rather
	''' than dividing by the 1.09728 used above; an unknown unit yields 0.
	''' </summary>
	Private Function ConvToVelocityNonStd(ByVal dVelocity As Double) As Double
		Select Case m_sVelocityUnit
			Case "km/h"
				Return dVelocity
			Case "mi/h"
				Return dVelocity / 1.6093
			Case "m/s"
				Return dVelocity / 3.6
			Case "ft/s"
				Return dVelocity * 0.9113
			Case Else
				MessageBox.Show("This unit does not exist")
		End Select
	End Function

#End Region

End Class
