''' <summary>
''' Column visibility for the fader table, which has two leading columns (Unit, Channel) that
''' clsTableConfiguration lacks. Its TableFaderColumns values are therefore
''' clsTableConfiguration.TableColumns values plus 2. For example, TableMinDelay is 14 here and
''' 12 there.
''' </summary>
Public Class clsTableConfigurationSummary

	Public Enum TableFaderColumns
		TableUnit = 0
		TableChannel = 1
		TablePath = 2
		TableStatus = 3
		TableFadDoppFreq = 4
		TableFadDoppVel = 5
		TablePhaseShift = 6
		TableFreqShift = 7
		TableLOSDoppAOA = 8
		TableLOSDoppFreq = 9
		TableRicianK = 10
		TableFadSpecShape = 11
		TableDelayMode = 12
		TableDelayValue = 13
		TableMinDelay = 14
		TableMaxDelay = 15
		TableRateOfOsc = 16
		TableDelayPeriod = 17
		TableRelPathLoss = 18
		TableLogNormEnabled = 19
		TableLogNormRate = 20
		TableLogNormStdDev = 21
	End Enum

	''' <summary>
	''' Must equal clsTableConfiguration.NUM_GROUPINGS, because the constructor reads that many
	''' groupings from it.
	''' </summary>
	Public Const NUM_GROUPINGS As Integer = 9
	Public Enum TableGroupings
		TableGroupDelay = 0
		TableGroupFadingDoppFreq = 1
		TableGroupFadingDoppVel = 2
		TableGroupPhaseShift = 3
		TableGroupFreqShift = 4
		TableGroupRicianK = 5
		TableGroupLOSDoppAOA = 6
		TableGroupFadSpecShape = 7
		TableGroupLogNorm = 8
	End Enum
	''' <summary>
	''' Equals the member count of TableFaderColumns (0 to 21); m_bColumnHidden is sized from
	''' it.
	''' </summary>
	Public Const TABLE_FADER_NUM_COLUMNS = 22
	''' <summary>
	''' Equals the member count of TableInterfererColumn, from Column_Unit = 0 up to
	''' Column_AWGNBandwidth = 14.
	''' </summary>
	Public Const TABLE_INTERFERER_NUM_COLUMNS = 15
	''' <summary>
	''' Columns outside every grouping (Unit, Channel, Path, Status, DelayMode, DelayValue,
	''' RelPathLoss) are never set. They keep the Boolean default False, so they always show.
	''' </summary>
	Dim m_bColumnHidden(TABLE_FADER_NUM_COLUMNS - 1) As Boolean
	Dim m_bGroupingHidden(NUM_GROUPINGS - 1) As Boolean

	Dim m_TableConfig As clsTableConfiguration
	''' <summary>
	''' Members after Column_Unit are numbered implicitly in order, so inserting one shifts
	''' every later value.
	''' </summary>
	Public Enum TableInterfererColumn
		Column_Unit = 0
		Column_Channel
		Column_CarrierFrequency
		Column_Bypass
		Column_SetInput
		Column_SetOutput
		Column_CrestFactor
		Column_CableLoss
		Column_DutyCycle
		Column_InterfererState
		Column_Ratio
		Column_InterfererUnits
		Column_BitRate
		Column_ReceiverBandwidth
		Column_AWGNBandwidth
	End Enum

	''' <summary>
	''' objTableConfig must not be Nothing and must expose at least NUM_GROUPINGS groupings. It
	''' is kept and read again by the GroupingHidden getter.
	''' </summary>
	Sub New(ByVal objTableConfig As clsTableConfiguration)

		m_TableConfig = objTableConfig
		Dim i As Integer
		SetDefaultView()
		For i = 0 To m_bGroupingHidden.Length - 1
			m_bGroupingHidden(i) = m_TableConfig(i)
		Next i

		' SetDefaultView runs before the copy loop, so the copied flags are the ones used when
		' the column flags are computed next. reconfigColumnHiddenArray must come last, because
		' the column flags are only ever derived from the grouping flags.
		reconfigColumnHiddenArray()

	End Sub
	''' <summary>
	''' Get reads the grouping from the clsTableConfiguration passed to the constructor. Set
	''' changes this object's own flag and rebuilds the column flags.
	''' </summary>
	Default Public Property GroupingHidden(ByVal Grouping As TableGroupings) As Boolean
		Get
			' Converted to Integer because the clsTableConfiguration default property takes an
			' Integer index. The values line up because both TableGroupings enums are numbered
			' 0 to 8 in the same order.
			Dim i As Integer = Grouping
			Return m_TableConfig(i)
		End Get
		Set(ByVal Value As Boolean)
			'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			m_bGroupingHidden(Grouping) = Value
			' Rebuild now so ColumnHidden reflects the change on the next read.
			reconfigColumnHiddenArray()
		End Set
	End Property

	''' <summary>
	''' Reads the flag computed by reconfigColumnHiddenArray, not the grouping flags directly.
	''' </summary>
	Public ReadOnly Property ColumnHidden(ByVal Column As TableFaderColumns) As Boolean
		Get
			'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Return m_bColumnHidden(Column)
		End Get
	End Property
	''' <summary>
	''' Hides all nine groupings but does not refresh ColumnHidden. The column flags change only
	''' in the constructor or the GroupingHidden setter.
	''' </summary>
	Public Sub SetDefaultView()
		m_bGroupingHidden(TableGroupings.TableGroupDelay) = True
		m_bGroupingHidden(TableGroupings.TableGroupFadingDoppFreq) = True
		m_bGroupingHidden(TableGroupings.TableGroupFadingDoppVel) = True
		'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		m_bGroupingHidden(TableGroupings.TableGroupPhaseShift) = True
		m_bGroupingHidden(TableGroupings.TableGroupFreqShift) = True
		m_bGroupingHidden(TableGroupings.TableGroupRicianK) = True
		m_bGroupingHidden(TableGroupings.TableGroupLOSDoppAOA) = True
		m_bGroupingHidden(TableGroupings.TableGroupFadSpecShape) = True
		m_bGroupingHidden(TableGroupings.TableGroupLogNorm) = True
	End Sub

	''' <summary>
	''' Shows all nine groupings. Like SetDefaultView, it leaves ColumnHidden unchanged until
	''' reconfigColumnHiddenArray runs.
	''' </summary>
	Public Sub SetShowAllView()
		m_bGroupingHidden(TableGroupings.TableGroupDelay) = False
		m_bGroupingHidden(TableGroupings.TableGroupFadingDoppFreq) = False
		m_bGroupingHidden(TableGroupings.TableGroupFadingDoppVel) = False
		'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		m_bGroupingHidden(TableGroupings.TableGroupPhaseShift) = False
		m_bGroupingHidden(TableGroupings.TableGroupFreqShift) = False
		m_bGroupingHidden(TableGroupings.TableGroupRicianK) = False
		m_bGroupingHidden(TableGroupings.TableGroupLOSDoppAOA) = False
		m_bGroupingHidden(TableGroupings.TableGroupFadSpecShape) = False
		m_bGroupingHidden(TableGroupings.TableGroupLogNorm) = False
	End Sub

	''' <summary>
	''' Derives the fader column flags from the grouping flags. Delay controls four columns
	''' (min, max, rate of oscillation, period), LOS Doppler two, log normal three, and each
	''' other grouping one.
	''' </summary>
	Private Sub reconfigColumnHiddenArray()
		'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If m_bGroupingHidden(TableGroupings.TableGroupDelay) Then
			m_bColumnHidden(TableFaderColumns.TableMinDelay) = True
			m_bColumnHidden(TableFaderColumns.TableMaxDelay) = True
			m_bColumnHidden(TableFaderColumns.TableRateOfOsc) = True
			m_bColumnHidden(TableFaderColumns.TableDelayPeriod) = True
		Else
			m_bColumnHidden(TableFaderColumns.TableMinDelay) = False
			m_bColumnHidden(TableFaderColumns.TableMaxDelay) = False
			m_bColumnHidden(TableFaderColumns.TableRateOfOsc) = False
			m_bColumnHidden(TableFaderColumns.TableDelayPeriod) = False
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(TableGroupings.TableGroupFadingDoppFreq). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If m_bGroupingHidden(TableGroupings.TableGroupFadingDoppFreq) Then
			m_bColumnHidden(TableFaderColumns.TableFadDoppFreq) = True
		Else
			m_bColumnHidden(TableFaderColumns.TableFadDoppFreq) = False
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(TableGroupings.TableGroupFadingDoppVel). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If m_bGroupingHidden(TableGroupings.TableGroupFadingDoppVel) Then
			m_bColumnHidden(TableFaderColumns.TableFadDoppVel) = True
		Else
			m_bColumnHidden(TableFaderColumns.TableFadDoppVel) = False
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(TableGroupings.TableGroupPhaseShift). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If m_bGroupingHidden(TableGroupings.TableGroupPhaseShift) Then
			m_bColumnHidden(TableFaderColumns.TablePhaseShift) = True
		Else
			m_bColumnHidden(TableFaderColumns.TablePhaseShift) = False
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(TableGroupings.TableGroupFreqShift). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If m_bGroupingHidden(TableGroupings.TableGroupFreqShift) Then
			m_bColumnHidden(TableFaderColumns.TableFreqShift) = True
		Else
			m_bColumnHidden(TableFaderColumns.TableFreqShift) = False
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(TableGroupings.TableGroupRicianK). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If m_bGroupingHidden(TableGroupings.TableGroupRicianK) Then
			m_bColumnHidden(TableFaderColumns.TableRicianK) = True
		Else
			m_bColumnHidden(TableFaderColumns.TableRicianK) = False
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(TableGroupings.TableGroupLOSDoppAOA). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If m_bGroupingHidden(TableGroupings.TableGroupLOSDoppAOA) Then
			' The LOS grouping covers both the LOS Doppler frequency column and the AOA
			' column.
			m_bColumnHidden(TableFaderColumns.TableLOSDoppFreq) = True
			m_bColumnHidden(TableFaderColumns.TableLOSDoppAOA) = True
		Else
			m_bColumnHidden(TableFaderColumns.TableLOSDoppFreq) = False
			m_bColumnHidden(TableFaderColumns.TableLOSDoppAOA) = False
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(TableGroupings.TableGroupFadSpecShape). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If m_bGroupingHidden(TableGroupings.TableGroupFadSpecShape) Then
			m_bColumnHidden(TableFaderColumns.TableFadSpecShape) = True
		Else
			m_bColumnHidden(TableFaderColumns.TableFadSpecShape) = False
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(TableGroupings.TableGroupLogNorm). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If m_bGroupingHidden(TableGroupings.TableGroupLogNorm) Then
			m_bColumnHidden(TableFaderColumns.TableLogNormEnabled) = True
			m_bColumnHidden(TableFaderColumns.TableLogNormRate) = True
			m_bColumnHidden(TableFaderColumns.TableLogNormStdDev) = True
		Else
			m_bColumnHidden(TableFaderColumns.TableLogNormEnabled) = False
			m_bColumnHidden(TableFaderColumns.TableLogNormRate) = False
			m_bColumnHidden(TableFaderColumns.TableLogNormStdDev) = False
		End If

	End Sub

End Class


''' <summary>
''' Master grouping and column visibility for a table of 20 columns starting at Path. Every
''' grouping starts hidden.
''' </summary>
Public Class clsTableConfiguration

	Public Enum TableColumns
		TablePath = 0
		TableStatus = 1
		TableFadDoppFreq = 2
		TableFadDoppVel = 3
		TablePhaseShift = 4
		TableFreqShift = 5
		TableLOSDoppAOA = 6
		TableLOSDoppFreq = 7
		TableRicianK = 8
		TableFadSpecShape = 9
		TableDelayMode = 10
		TableDelayValue = 11
		TableMinDelay = 12
		TableMaxDelay = 13
		TableRateOfOsc = 14
		TableDelayPeriod = 15
		TableRelPathLoss = 16
		TableLogNormEnabled = 17
		TableLogNormRate = 18
		TableLogNormStdDev = 19
	End Enum

	''' <summary>
	''' Also the number of groupings that clsTableConfigurationSummary copies in its
	''' constructor.
	''' </summary>
	Public Const NUM_GROUPINGS As Integer = 9
	Public Enum TableGroupings
		TableGroupDelay = 0
		TableGroupFadingDoppFreq = 1
		TableGroupFadingDoppVel = 2
		TableGroupPhaseShift = 3
		TableGroupFreqShift = 4
		TableGroupRicianK = 5
		TableGroupLOSDoppAOA = 6
		TableGroupFadSpecShape = 7
		TableGroupLogNorm = 8
	End Enum
	''' <summary>
	''' Equals the member count of TableColumns (0 to 19).
	''' </summary>
	Public Const TABLE_NUM_COLUMNS As Integer = 20
	Dim m_bColumnHidden(TABLE_NUM_COLUMNS - 1) As Boolean
	Dim m_bGroupingHidden(NUM_GROUPINGS - 1) As Boolean

	' Store column headers in case they need to change due to Meters Vs Km/hr, and
	' English Vs Metric
	Public Const COL_HEADER_PATH As String = "Path"
	Public Const COL_HEADER_STATUS As String = "Modulation Type"
	Public Const COL_HEADER_FAD_DOPP_FREQ As String = "Fading Doppler (Hz)"
	Public Const COL_HEADER_FAD_DOPP_VEL As String = "Fading Doppler Vel. (km/h)"
	Public Const COL_HEADER_PHASE_SHIFT As String = "Phase Shift (Deg)"
	Public Const COL_HEADER_FREQ_SHIFT As String = "Frequency Shift (Hz)"
	Public Const COL_HEADER_LOS_DOPP_AOA As String = "LOS AOA (Deg)"
	Public Const COL_HEADER_LOS_DOPP_FREQ As String = "LOS Doppler (Hz)"
	Public Const COL_HEADER_RICIAN_K As String = "Rician K (dB)"
	Public Const COL_HEADER_FAD_SPEC_SHAPE As String = "Fad. Spec. Shape"
	Public Const COL_HEADER_DELAY_MODE As String = "Delay Mode"
	Public Const COL_HEADER_DELAY_VALUE As String = "Delay Value (us)"
	Public Const COL_HEADER_MIN_DELAY As String = "Minimum (us)"
	Public Const COL_HEADER_MAX_DELAY As String = "Maximum (us)"
	Public Const COL_HEADER_RATE_OF_OSC As String = "Rate of Osc. (rad/sec)"
	Public Const COL_HEADER_DELAY_PERIOD As String = "Delay Period (sec)"
	Public Const COL_HEADER_REL_PATH_LOSS As String = "Relative Path Loss (dB)"
	Public Const COL_HEADER_LOG_NORM_ENABLED As String = "Log Normal Enabled"
	Public Const COL_HEADER_LOG_NORM_RATE As String = "Log Normal Rate"
	Public Const COL_HEADER_LOG_NORM_STD_DEV As String = "Log Normal Std Dev"

	''' <summary>
	''' One name per TableGroupings member, in the same order.
	''' </summary>
	Public Const GROUP_DELAY_SETTINGS As String = "DelaySettings"
	Public Const GROUP_FADING_DOPP_FREQ As String = "FadingDoppFreq"
	Public Const GROUP_FADING_DOPP_VEL As String = "FadingDoppVel"
	Public Const GROUP_PHASE_SHIFT As String = "PhaseShift"
	Public Const GROUP_FREQ_SHIFT As String = "FreqShift"
	Public Const GROUP_RICIAN_K As String = "RicianK"
	Public Const GROUP_LOS_DOPP As String = "LOSDopp"
	Public Const GROUP_FAD_SPEC_SHAPE As String = "FadSpecShape"
	Public Const GROUP_LOG_NORM As String = "LogNorm"


	''' <summary>
	''' Column flags must be computed after the default view, or every column would stay at its
	''' default of False.
	''' </summary>
	Sub New()
		SetDefaultView()
		reconfigColumnHiddenArray()
	End Sub

       ''' <summary>
       ''' No range check: a Grouping outside 0 to NUM_GROUPINGS - 1 throws
       ''' IndexOutOfRangeException. Set rebuilds the column flags.
       ''' </summary>
       Default Public Property GroupingHidden(ByVal Grouping As Integer) As Boolean
           Get

               Return m_bGroupingHidden(Grouping)
           End Get
           Set(ByVal Value As Boolean)
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click For more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               'UPGRADE_WARNING: Couldn't resolve default property of object Grouping. Click For more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bGroupingHidden(Grouping) = Value
               reconfigColumnHiddenArray()
           End Set

       End Property

       Public ReadOnly Property ColumnHidden(ByVal Column As TableColumns) As Boolean
           Get
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click For more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               Return m_bColumnHidden(Column)
           End Get
       End Property
       ''' <summary>
       ''' Hides all nine groupings. ColumnHidden is not refreshed until a GroupingHidden set or a
       ''' new instance.
       ''' </summary>
       Public Sub SetDefaultView()
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           m_bGroupingHidden(TableGroupings.TableGroupDelay) = True
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           m_bGroupingHidden(TableGroupings.TableGroupFadingDoppFreq) = True
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           m_bGroupingHidden(TableGroupings.TableGroupFadingDoppVel) = True
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           m_bGroupingHidden(TableGroupings.TableGroupPhaseShift) = True
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           m_bGroupingHidden(TableGroupings.TableGroupFreqShift) = True
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           m_bGroupingHidden(TableGroupings.TableGroupRicianK) = True
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           m_bGroupingHidden(TableGroupings.TableGroupLOSDoppAOA) = True
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           m_bGroupingHidden(TableGroupings.TableGroupFadSpecShape) = True
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click For more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           m_bGroupingHidden(TableGroupings.TableGroupLogNorm) = True
       End Sub

       ''' <summary>
       ''' Shows all nine groupings, with the same refresh rule as SetDefaultView.
       ''' </summary>
       Public Sub SetShowAllView()
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           m_bGroupingHidden(TableGroupings.TableGroupDelay) = False
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           m_bGroupingHidden(TableGroupings.TableGroupFadingDoppFreq) = False
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           m_bGroupingHidden(TableGroupings.TableGroupFadingDoppVel) = False
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           m_bGroupingHidden(TableGroupings.TableGroupPhaseShift) = False
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           m_bGroupingHidden(TableGroupings.TableGroupFreqShift) = False
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           m_bGroupingHidden(TableGroupings.TableGroupRicianK) = False
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           m_bGroupingHidden(TableGroupings.TableGroupLOSDoppAOA) = False
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           m_bGroupingHidden(TableGroupings.TableGroupFadSpecShape) = False
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           m_bGroupingHidden(TableGroupings.TableGroupLogNorm) = False
       End Sub
       ''' <summary>
       ''' Uses the same grouping-to-column mapping as clsTableConfigurationSummary, with this
       ''' class's TableColumns values. Columns outside any grouping keep False.
       ''' </summary>
       Private Sub reconfigColumnHiddenArray()
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           If m_bGroupingHidden(TableGroupings.TableGroupDelay) Then
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableMinDelay) = True
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableMaxDelay) = True
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableRateOfOsc) = True
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableDelayPeriod) = True
           Else
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableMinDelay) = False
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableMaxDelay) = False
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableRateOfOsc) = False
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableDelayPeriod) = False
           End If
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           If m_bGroupingHidden(TableGroupings.TableGroupFadingDoppFreq) Then
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableFadDoppFreq) = True
           Else
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableFadDoppFreq) = False
           End If
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           If m_bGroupingHidden(TableGroupings.TableGroupFadingDoppVel) Then
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableFadDoppVel) = True
           Else
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableFadDoppVel) = False
           End If
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           If m_bGroupingHidden(TableGroupings.TableGroupPhaseShift) Then
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TablePhaseShift) = True
           Else
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TablePhaseShift) = False
           End If
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           If m_bGroupingHidden(TableGroupings.TableGroupFreqShift) Then
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableFreqShift) = True
           Else
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableFreqShift) = False
           End If
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           If m_bGroupingHidden(TableGroupings.TableGroupRicianK) Then
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableRicianK) = True
           Else
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableRicianK) = False
           End If
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           If m_bGroupingHidden(TableGroupings.TableGroupLOSDoppAOA) Then
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableLOSDoppFreq) = True
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableLOSDoppAOA) = True
           Else
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableLOSDoppFreq) = False
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableLOSDoppAOA) = False
           End If
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           If m_bGroupingHidden(TableGroupings.TableGroupFadSpecShape) Then
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableFadSpecShape) = True
           Else
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableFadSpecShape) = False
           End If
           'UPGRADE_WARNING: Couldn't resolve default property of object m_bGroupingHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           If m_bGroupingHidden(TableGroupings.TableGroupLogNorm) Then
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableLogNormEnabled) = True
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableLogNormRate) = True
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableLogNormStdDev) = True
           Else
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableLogNormEnabled) = False
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableLogNormRate) = False
               'UPGRADE_WARNING: Couldn't resolve default property of object m_bColumnHidden(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
               m_bColumnHidden(TableColumns.TableLogNormStdDev) = False
           End If

       End Sub

   End Class

   ''' <summary>
   ''' TextWriter that copies trace text to a file started by StartTraceToFile and to a RichTextBox
   ''' attached by MyTextWriter. Every Write goes to the file first, and to the box only while
   ''' _isOpen is True.
   ''' </summary>
   Public Class clsMyTextWriter
       Inherits System.IO.TextWriter
       Private m_encoding As System.Text.UnicodeEncoding = Nothing
       ''' <summary>
       ''' Used here only to send WM_VSCROLL with SB_BOTTOM after an append, which keeps the latest
       ''' text in view. Managed, as user32 exists only on Windows: it moves the caret of the text box
       ''' behind hwnd to the end and scrolls to it.
       ''' </summary>
       Public Shared Function SendMessage(ByVal hwnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As IntPtr
           Dim box As System.Windows.Forms.TextBoxBase = TryCast(System.Windows.Forms.Control.FromHandle(hwnd), System.Windows.Forms.TextBoxBase)
           If msg = WM_VSCROLL AndAlso wParam = SB_BOTTOM AndAlso box IsNot Nothing Then
               box.SelectionStart = box.TextLength
               box.ScrollToCaret()
           End If
           Return IntPtr.Zero
       End Function
       Private _isOpen As Boolean
       Private _textbox As System.Windows.Forms.RichTextBox
       ''' <summary>
       ''' Shared by all instances: raised in MyTextWriter and lowered in Close and
       ''' CleanUpTextBoxOperation.
       ''' </summary>
       Private Shared iNum As Integer = 0
       Private objSavedFileTrace As System.IO.FileStream
       Private objFileWrite As System.IO.StreamWriter
       ''' <summary>
       ''' Win32 scroll message and scroll-bar codes; SB_BOTTOM sent with WM_VSCROLL scrolls to the
       ''' end.
       ''' </summary>
       Public Const WM_VSCROLL As Integer = &H115
       Public Const SB_LINEUP As Integer = 0
       Public Const SB_LINEDOWN As Integer = 1
       Public Const SB_PAGEUP As Integer = 2
       Public Const SB_PAGEDOWN As Integer = 3
       Public Const SB_TOP As Integer = 6
       Public Const SB_BOTTOM As Integer = 7
       Public Const WM_HSCROLL As Integer = &H114
       Public Const SB_LINELEFT As Integer = 0
       Public Const SB_LINERIGHT As Integer = 1
       Public Const SB_PAGELEFT As Integer = 2
       Public Const SB_PAGERIGHT As Integer = 3
       Public Const SB_LEFT As Integer = 6
       Public Const SB_RIGHT As Integer = 7
       Private Const SB_THUMBPOSITION As Integer = 4
       Private Const SB_THUMBTRACK As Integer = 5

       ''' <summary>
       ''' Creates a writer with neither a box nor a file attached; see MyTextWriter and
       ''' StartTraceToFile.
       ''' </summary>
       Public Sub New()
           MyBase.New()
       End Sub
       ''' <summary>
       ''' This is a Sub, not a constructor: call it after New to attach the box. Until then only
       ''' the trace file receives output. Each call adds one to the shared iNum count.
       ''' </summary>
       Public Sub MyTextWriter(ByRef mybox As System.Windows.Forms.RichTextBox)
           iNum = iNum + 1
           If mybox Is Nothing Then
               Throw New Exception("Create a new Rich Text Box First")
           End If

           _textbox = mybox
           _isOpen = True
       End Sub

       ''' <summary>
       ''' Close goes through Dispose, which closes the trace file and detaches the box.
       ''' </summary>
       Public Overloads Overrides Sub Close()
           iNum = iNum - 1
           Dispose(True)
       End Sub

       ''' <summary>
       ''' Stops output to the box and clears its text. It keeps the box reference and leaves file
       ''' tracing running.
       ''' </summary>
       Public Overloads Sub CleanUpTextBoxOperation()
           iNum = iNum - 1
           _isOpen = False
           If Not _textbox Is Nothing Then _textbox.Clear()
       End Sub


       ''' <summary>
       ''' Closing the StreamWriter also closes the FileStream under it, so that stream only needs
       ''' its reference dropped.
       ''' </summary>
       Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
           _isOpen = False
           If Not objFileWrite Is Nothing Then
               objFileWrite.Close()
               objFileWrite = Nothing
               If Not objSavedFileTrace Is Nothing Then objSavedFileTrace = Nothing
           End If

           _textbox = Nothing
           MyBase.Dispose(disposing)

       End Sub

       Public Overloads Overrides ReadOnly Property Encoding() As System.Text.Encoding

           Get
               ' Built on first use as UTF-16 little-endian without a byte order mark.
               If m_encoding Is Nothing Then
                   m_encoding = New System.Text.UnicodeEncoding(False, False)
               End If
               Return m_encoding
           End Get
       End Property


       ''' <summary>
       ''' The file gets WriteLine, so each value is followed by a line break in the file. The box
       ''' receives the value unchanged, and the same holds for the other Write overloads.
       ''' </summary>
       Public Overloads Overrides Sub Write(ByVal value As Char)
           If Not objFileWrite Is Nothing Then
               ' Locking the writer keeps file writes from threads that share this object from
               ' interleaving.
               Threading.Monitor.Enter(objFileWrite)
               Try
                   objFileWrite.WriteLine(value)
               Finally
                   Threading.Monitor.Exit(objFileWrite)
               End Try
           End If

           ' With the box closed or detached, output ends after the file write.
           If Not _isOpen Then Exit Sub
           ' Only ApplicationException is caught here; other exceptions from AppendText reach the
           ' caller.
           Try

               If Not _textbox Is Nothing Then _textbox.AppendText(value.ToString)

           Catch e As System.ApplicationException
               Console.Write(e.ToString())
           End Try

           'Scroll down to the end of the text
           SendMessage(_textbox.Handle, WM_VSCROLL, SB_BOTTOM, 0)
       End Sub
       Public Overloads Overrides Sub Write(ByVal value As String)

           If Not objFileWrite Is Nothing Then
               Threading.Monitor.Enter(objFileWrite)
               Try
                   objFileWrite.WriteLine(value)
               Finally
                   'Ensure that the lock is released.
                   Threading.Monitor.Exit(objFileWrite)
               End Try
           End If

           If Not _isOpen Then Exit Sub

           ' VB string comparison treats Nothing as equal to "", so both skip the box and the
           ' scroll. The file still gets a bare line break.
           If Not value = "" Then
               Try
                   ' Locking the box serializes appends from threads that share this writer.
                   System.Threading.Monitor.Enter(_textbox)
                   Try
                       If Not _textbox Is Nothing Then _textbox.AppendText(value)
                   Finally
                       'Ensure that the lock is always released.
                       System.Threading.Monitor.Exit(_textbox)
                   End Try
               Catch e As System.ApplicationException
                   Console.Write(e.ToString())
               End Try

               'Scroll down to the end of the text
               SendMessage(_textbox.Handle, WM_VSCROLL, SB_BOTTOM, 0)
           End If

       End Sub

       ''' <summary>
       ''' The whole buffer becomes a string before Substring takes the slice. Example: buffer
       ''' "abcdef" with index 2 and count 3 gives "cde". An index plus count beyond the buffer
       ''' length throws ArgumentOutOfRangeException.
       ''' </summary>
       Public Overloads Overrides Sub Write(ByVal buffer() As Char, ByVal index As Integer, ByVal count As Integer)
           Dim temp As String
           temp = New String(buffer)
           temp = temp.Substring(index, count)

           If Not objFileWrite Is Nothing Then
               Threading.Monitor.Enter(objFileWrite)
               Try
                   objFileWrite.WriteLine(temp)
               Catch ex As Exception
                   Console.Write("Exception in clsMyTextWriter at Write sub" + vbNewLine + ex.ToString())
               Finally
                   'Ensure that the lock is released.
                   Threading.Monitor.Exit(objFileWrite)
               End Try
           End If

           If Not _isOpen Then Exit Sub
           If buffer Is Nothing Then
               Throw New ArgumentNullException("buffer", "Buffer is Null")
           End If

           Try
               If Not _textbox Is Nothing Then
                   System.Threading.Monitor.Enter(_textbox)
                   Try
                       _textbox.AppendText(temp)
                   Finally
                       System.Threading.Monitor.Exit(_textbox)
                   End Try
               End If
           Catch e As System.ApplicationException
               Console.Write(e.ToString())
           End Try

           'Scroll down to the end of the text
           SendMessage(_textbox.Handle, WM_VSCROLL, SB_BOTTOM, 0)

       End Sub

       ''' <summary>
       ''' Opens the trace file once; later calls with the same name do nothing. An existing file
       ''' is appended to while Length / 1000 is below 50000, i.e. under 50,000,000 bytes, and is
       ''' overwritten otherwise. Example: 49,999,999 bytes gives 49999.999 and is appended, while
       ''' 50,000,000 gives 50000 and is truncated.
       ''' </summary>
       Public Sub StartTraceToFile(ByVal sFileName As String)
           If objSavedFileTrace Is Nothing Then
               Dim objFile As New System.IO.FileInfo(sFileName)

               If objFile.Exists Then
                   If (objFile.Length / 1000) < 50000 Then
                       objSavedFileTrace = New System.IO.FileStream(sFileName, System.IO.FileMode.Append, System.IO.FileAccess.Write)
                   Else
                       objSavedFileTrace = New System.IO.FileStream(sFileName, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                   End If
               Else
                   ' CreateNew throws an IOException if the file appears between the Exists check
                   ' and this call.
                   objSavedFileTrace = New System.IO.FileStream(sFileName, System.IO.FileMode.CreateNew, System.IO.FileAccess.Write)
               End If
               objFileWrite = New System.IO.StreamWriter(objSavedFileTrace)
               ' AutoFlush sends every write to disk at once, so the file stays current even if
               ' Close is never reached.
               objFileWrite.AutoFlush = True

           Else
               ' A different name switches to that file in Append mode. The 50,000,000-byte size
               ' check does not apply on this path.
               If Not objSavedFileTrace.Name = System.IO.Path.GetFullPath(sFileName) Then
                   If Not objFileWrite Is Nothing Then objFileWrite.Close()
                   objSavedFileTrace = New System.IO.FileStream(sFileName, System.IO.FileMode.Append, System.IO.FileAccess.Write)
                   objFileWrite = New System.IO.StreamWriter(objSavedFileTrace)
                   objFileWrite.AutoFlush = True
               End If
           End If

       End Sub

       ''' <summary>
       ''' Stops file tracing and also detaches the text box. Later writes go nowhere until
       ''' MyTextWriter and StartTraceToFile are called again.
       ''' </summary>
       Public Sub StopTraceToFile()
           If Not objFileWrite Is Nothing Then
               objFileWrite.Close()
               objFileWrite = Nothing
               If Not objSavedFileTrace Is Nothing Then
                   objSavedFileTrace = Nothing
               End If
           End If
           _isOpen = False
           _textbox = Nothing
       End Sub

   End Class

   Public Class IPUtilities
       Sub New()
           MyBase.New()
       End Sub
       ''' <summary>
       ''' Returns the index in iplist whose address shares the longest run of leading bits with
       ''' ipmatch. It shows a message box and returns -1 when ipmatch is not four dot-separated
       ''' parts that each convert to a Byte, or when iplist is Nothing. An empty iplist returns 0,
       ''' and so does one where no entry matches even the first bit.
       ''' </summary>
       Public Shared Function getIndexOfBestIPMatch(ByVal iplist() As String, ByVal ipmatch As String) As Integer
           If Not isProperIpAddress(ipmatch) Then
               MsgBox("IP Address of the instrument is in an invalid state.  Please go to Configuration -> System/Communication Setup... and enter a valid IP address.")
               Return -1
           End If

           If iplist Is Nothing Then
               MsgBox("List of IP Addresses for this PC was empty.  Please check the network settings of this PC.")
               Return -1
           End If

           Dim bArray1 As System.Collections.BitArray = IPUtilities.ConvertIpToBitArray(ipmatch)

           Dim i As Integer
           Dim index As Integer
           Dim numbitmatches As Integer
           Dim mostnumbitmatches As Integer

           For i = 0 To iplist.GetUpperBound(0)

               numbitmatches = IPUtilities.NumBitMatches(bArray1, ConvertIpToBitArray(iplist(i)))

               ' Strict comparison keeps the earliest entry on a tie.
               If numbitmatches > mostnumbitmatches Then
                   mostnumbitmatches = numbitmatches
                   index = i
               End If
           Next
           Return index
       End Function

       ''' <summary>
       ''' Returns this PC's addresses as strings in the order DNS reports them. On any exception
       ''' it shows a message box and returns Nothing, which getIndexOfBestIPMatch reports as an
       ''' empty list.
       ''' </summary>
       Public Shared Function getListOfIPs() As String()
           Try
               Dim Hostname As String = System.Net.Dns.GetHostName()
               Dim i As Integer
               Dim IpEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(Hostname)
               ' Sized from the upper bound so there is exactly one slot per address.
               Dim ips(IpEntry.AddressList.GetUpperBound(0)) As String

               For i = 0 To IpEntry.AddressList.GetUpperBound(0)
                   ips(i) = IpEntry.AddressList(i).ToString
               Next i
               Return ips
           Catch ex As Exception
               MsgBox("An error occurred while trying to get the IP(s) of this machine." + vbCrLf + vbCrLf + ex.Message)
           End Try
       End Function

       ''' <summary>
       ''' True only for exactly four dot-separated parts that each convert to a Byte (0 to 255).
       ''' ip must not be Nothing, since Split is called on it.
       ''' </summary>
       Public Shared Function isProperIpAddress(ByVal ip As String) As Boolean
           Dim i As Integer
           Dim sArray() As String
           Dim segmentIP As Byte
           sArray = ip.Split(CType(".", Char))

           ' Upper bound 3 means exactly four parts, so 1.2.3 and 1.2.3.4.5 are both rejected.
           If sArray.GetUpperBound(0) <> 3 Then
               Return False
           End If

           Try
               For i = 0 To 3
                   ' CByte throws for an empty part or one above 255, and the Catch turns that
                   ' into False. The converted value itself is not used.
                   segmentIP = CByte(sArray(i))
               Next i
           Catch ex As Exception
               Return False
           End Try
           Return True
       End Function

       ''' <summary>
       ''' Returns the 32 bits of a dotted IPv4 address. It shows a message box and returns Nothing
       ''' when there are not exactly four parts or a part does not fit a Byte.
       ''' </summary>
       Public Shared Function ConvertIpToBitArray(ByVal ip As String) As System.Collections.BitArray
           Dim i As Integer
           Dim byteArray(3) As Byte
           Dim sArray As String()
           sArray = ip.Split(CType(".", Char))

           If sArray.GetUpperBound(0) <> 3 Then
               MsgBox("There are not 4 digits in the ip")
               Return Nothing
           End If

           Try
               For i = 0 To 3
                   'UPGRADE_WARNING: Couldn't resolve default property of object sArray(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                   byteArray(3 - i) = CByte(sArray(i))
               Next i
           Catch ex As Exception
               MsgBox(ex.Message)
               Return Nothing
           End Try

           Return New System.Collections.BitArray(byteArray)
       End Function

       ''' <summary>
       ''' Counts agreeing bits from the highest index down and stops at the first difference,
       ''' giving the common prefix length of two arrays from ConvertIpToBitArray. Both arrays must
       ''' have the same length, because BitArray.Xor throws ArgumentException otherwise.
       ''' </summary>
       Public Shared Function NumBitMatches(ByVal bArray1 As System.Collections.BitArray, ByVal bArray2 As System.Collections.BitArray) As Integer
           'UPGRADE_WARNING: Couldn't resolve default property of object bArray1.Clone(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
           Dim bArray3 As System.Collections.BitArray = CType(bArray1.Clone, System.Collections.BitArray)
           ' Xor and Not change the array in place, which is why a clone is used: bArray1 is
           ' reused for every candidate in getIndexOfBestIPMatch. After both calls, a True bit
           ' means the two inputs agree at that position.
           bArray3.Xor(bArray2)
           bArray3.Not()
           Dim iBitMatches As Integer
           Dim i As Integer

           For i = bArray3.Count - 1 To 0 Step -1
               If Not bArray3(i) Then Exit For
               iBitMatches += 1
           Next i
           Return iBitMatches
       End Function


   End Class
