' Draws a channel's power delay profile as a 3D chart of six series. Series 0 holds the newest
' sample, and each Refresh ages older samples one series back until they drop off after the sixth.
' The constructor runs InitializeChart, which styles the chart and axes and then calls
' InitializeDataPoints to fill every point with the empty marker. RescaleAxes reads the
' instrument's enabled paths to size the delay axis and fill m_XAxisScale, which Refresh then uses
' to convert each sample delay into one of 50 bins. m_OccupiedBins records which bins each series
' has filled, so aging touches only those points rather than every bin. Chart access is serialized
' by locking m_Chart, and RescaleAxes holds the instrument lock around its chart lock.
Option Strict On

Imports SysaVo.ChartFX

Friend Class PDPDisplayHistory3D
    Inherits SR5500.PDPDisplayBase

    '*******************************************************************************
    '* FILE:
    '*     PDPDisplayHistory3D.vb
    '*
    '* DESCRIPTION:
    '*     See Class Summary below.
    '*
    '*******************************************************************************
    '* CLASS SUMMARY:
    '*     Implements a Power Delay Profile that fades over time in the Y direction
    '*     with new data at near-distance from the user
    '*
    '*******************************************************************************

#Region " Class Constants "

    ''' <summary>
    ''' Fixed bin count; RescaleAxes copies it into m_XAxisScale.NumberOfBins.
    ''' </summary>
    Private Const NUMBER_OF_BINS As Integer = 50
    ''' <summary>
    ''' One series per retained sample age, so six refreshes of history stay visible.
    ''' </summary>
    Private Const NUMBER_OF_SERIES As Integer = 6

#End Region

#Region " Class Global Data "

    ''' <summary>
    ''' Holds ArrayLists of bin indices, with index 0 for the newest sample. Entry i lists the bins
    ''' written in series i, and the list never holds more than six entries.
    ''' </summary>
    Private m_OccupiedBins As New ArrayList
    Private m_iPathToDisplay As Integer = 0
    ''' <summary>
    ''' Incremented after each completed refresh.
    ''' </summary>
    Private m_iRefreshCounter As Integer = 0

#End Region


#Region " Constructor "

    ''' <summary>
    ''' Chart setup runs at construction, but the delay scale stays zeroed until RescaleAxes is
    ''' called. RescaleAxes therefore has to run before the first Refresh.
    ''' </summary>
    Public Sub New(ByVal ptrChart As SysaVo.ChartFX.Chart, _
                   ByVal ptrFader As Miroria.WirelessChEmulator.Instrument, _
                   ByVal iChannel As Integer)

        MyBase.New(ptrChart, ptrFader, iChannel)

        Me.InitializeChart()
    End Sub

#End Region

#Region " Class Functions "
    ''' <summary>
    ''' Rebuilds the chart's value grid of iNumOfSeries by iNumBins points, all set to 1.0E+108,
    ''' which Refresh treats as an empty point. Because every point is reset, m_OccupiedBins is
    ''' cleared to match; otherwise aging would move indices of points that no longer exist.
    ''' </summary>
    Protected Overrides Sub InitializeDataPoints(ByVal iNumOfSeries As Integer, _
                                                 ByVal iNumBins As Integer)
        Dim iData As Integer
        Dim iBin As Integer

        Try
            ' The lock is taken on the chart object, the same lock Refresh and RescaleAxes use, so
            ' a refresh cannot run while the grid is being rebuilt.
            System.Threading.Monitor.Enter(m_Chart)

            ' Values written between OpenData and CloseData form one update batch.
            m_Chart.OpenData(SysaVo.ChartFX.COD.Values, iNumOfSeries, iNumBins)

            For iBin = 0 To iNumBins - 1
                For iData = 0 To iNumOfSeries - 1

                    m_Chart.Value(iData, iBin) = 1.0E+108
                    m_Chart.Series(iData).Volume = CShort(NUMBER_OF_BINS)
                Next iData
            Next iBin

            ' +++ DIRTY HACK to get around paint error +++ 11/10/2004
            m_Chart.Series(0).Color = Color.Red
            ' Colors run from red in series 0 to violet in series 5, so color shows sample age.
            ' Refresh always writes new data into series 0 and moves it one series further on each
            ' call.
            m_Chart.Series(1).Color = Color.Orange
            m_Chart.Series(2).Color = Color.Yellow
            m_Chart.Series(3).Color = Color.Green
            m_Chart.Series(4).Color = Color.Blue
            m_Chart.Series(5).Color = Color.Violet

            m_Chart.CloseData(SysaVo.ChartFX.COD.Values)

            'reset our array of occupied bins
            m_OccupiedBins.Clear()

        Finally
            ' Released in Finally so an exception inside the batch cannot leave the chart locked.
            System.Threading.Monitor.Exit(m_Chart)
        End Try

    End Sub

    ''' <summary>
    ''' Advances the history by one step and plots a new sample. First every recorded point moves
    ''' from series i to i+1, with series 5 cleared. Then the bookkeeping list is shifted the same
    ''' way, and finally the sample's paths are binned into series 0.
    ''' </summary>
    Public Overrides Sub Refresh(ByVal Sample As ChannelSample)

        Dim i As Integer
        Dim j As Integer
        Dim iBin As Integer

        Try

            Try
                System.Threading.Monitor.Enter(m_Chart)

                ' The grid is reopened with six series and the current bin count from
                ' m_XAxisScale.
                m_Chart.OpenData(SysaVo.ChartFX.COD.Values, 6, m_XAxisScale.NumberOfBins)

                'clear out our oldest sample points from the arraylist
                'and move them all forward in the display

                If (m_OccupiedBins.Count <> 0) Then
                    ' Walking from oldest to newest matters. Series 5 is emptied before series 4
                    ' moves into it, and each series is moved before the newer one lands on top,
                    ' so no point is overwritten before it has been moved.
                    For i = m_OccupiedBins.Count - 1 To 0 Step -1
                        If (CType(m_OccupiedBins(i), System.Collections.ArrayList).Count > 0) Then

                            ' Series 5 is the oldest age kept, so its points are cleared rather
                            ' than moved.
                            If (i = 5) Then

                                'clear out the oldest entry and remove
                                For j = 0 To CType(m_OccupiedBins(i), System.Collections.ArrayList).Count - 1
                                    m_Chart.Value(i, CType(CType(m_OccupiedBins(i), System.Collections.ArrayList).Item(j), Integer)) = 1.0E+108

                                Next j

                            Else

                                'move them back by one color
                                For j = 0 To CType(m_OccupiedBins(i), System.Collections.ArrayList).Count - 1
                                    ' Each point is copied one series back at the same bin, and
                                    ' its old cell is set to the empty marker.
                                    m_Chart.Value(i + 1, CType(CType(m_OccupiedBins(i), System.Collections.ArrayList).Item(j), Integer)) = _
                                        m_Chart.Value(i, CType(CType(m_OccupiedBins(i), System.Collections.ArrayList).Item(j), Integer))
                                    m_Chart.Value(i, CType(CType(m_OccupiedBins(i), System.Collections.ArrayList).Item(j), Integer)) = 1.0E+108

                                Next j

                            End If
                        End If
                    Next i
                End If

                'get rid of our oldest sample, if it exists
                If (m_OccupiedBins.Count = 6) Then
                    ' With six lists present, dropping index 5 and then inserting a new list at 0
                    ' shifts every bin list up one index. That keeps list i describing series i
                    ' after the values moved above.
                    m_OccupiedBins.RemoveAt(5) 'this should move everything up
                End If

                'put a new sample into the spot we just vacated
                m_OccupiedBins.Insert(0, New System.Collections.ArrayList)

                'update our just vacated sample space with new data
                For i = 0 To Sample.Delay.Count - 1
                    ' The delay is scaled by 1000 and offset by MinValue, then divided by the bin
                    ' width, and CInt rounds to the nearest bin. For example, a delay of 0.0005
                    ' with MinValue 0 and a resolution of 0.044 gives 0.5 / 0.044 = 11.36, which
                    ' is bin 11.
                    iBin = CInt((CDbl(Sample.Delay(i)) * 1000 - m_XAxisScale.MinValue) / m_XAxisScale.Resolution())
                    ' Delays past the last bin are dropped rather than written outside the grid.
                    If (iBin <= m_XAxisScale.NumberOfBins - 1) Then
                        ' When two paths fall in the same bin, the stronger one is kept. The bin
                        ' is added to the occupied list only on its first write, so the list holds
                        ' no duplicates.
                        If (m_Chart.Value(0, iBin) <> 1.0E+108) Then
                            If (m_Chart.Value(0, iBin) < YAxisShift + CDbl(Sample.Power(i))) Then
                                'Set the larger value, don't sum the power
                                m_Chart.Value(0, iBin) = YAxisShift + CDbl(Sample.Power(i))
                            End If
                        Else
                            ' Power is stored shifted by YAxisShift, so a path at -10 dB is
                            ' written as 70.
                            m_Chart.Value(0, iBin) = YAxisShift + CDbl(Sample.Power(i))
                            ' Keep track of which bins have data in them
                            CType(m_OccupiedBins(0), System.Collections.ArrayList).Add(iBin)
                        End If
                    End If
                Next

                m_Chart.CloseData(SysaVo.ChartFX.COD.Values)

                m_iRefreshCounter += 1

            Finally
                ' Released in Finally so the chart lock is not kept if binning fails.
                System.Threading.Monitor.Exit(m_Chart)
            End Try

        Catch ex As Exception
            'Thread.Abort causes this - Not a real error.
            If Not TypeOf ex Is System.Threading.ThreadAbortException Then System.Diagnostics.Debugger.Break()
        End Try

    End Sub
    ''' <summary>
    ''' Sizes the delay axis from the instrument's current path settings. An enabled fixed-delay
    ''' path adds its delay, and an oscillating path adds its delay plus and minus its amplitude.
    ''' Any turbo-fade path brings in the channel's active delay bins. If the channel has no paths,
    ''' the scale and axis are left as they were.
    ''' </summary>
    Public Overrides Sub RescaleAxes()
        'Determine the extremes that need to be measured (single channel, yet)

        ' calculate the range of path minimum and maximum delays
        Dim dMaxDelay, dMinDelay, dTempValue As Double
        Dim bCalculateMinMax As Boolean
        ' True until the first contributing value is seen, so that value seeds both extremes
        ' instead of being compared against the starting 0.
        bCalculateMinMax = True

        Dim bPathsAreOn As Boolean = False
        Dim i As Integer

        ' assume no paths are active
        dMaxDelay = 0
        dMinDelay = 0

        ' The instrument stays locked for the whole calculation and axis update, so path settings
        ' cannot change partway through; the chart lock is taken inside it.
        System.Threading.Monitor.Enter(m_Fader)
        Try

            ' calculate the range of path minimum and maximum delays
            If (m_Fader.Channel(m_iChannel).NumPaths > 0) Then

                For i = 0 To m_Fader.Channel(m_iChannel).NumPaths - 1
                    With m_Fader.Channel(m_iChannel).Path(i)
                        If (.IsEnabled) Then
                            Select Case .DelayMode
                                Case Miroria.WirelessChEmulator.DelayModeType.FIXED_DELAY
                                    If (bCalculateMinMax) Then
                                        dMinDelay = .Delay
                                        dMaxDelay = .Delay
                                        bCalculateMinMax = False
                                    ElseIf (.Delay < dMinDelay) Then
                                        dMinDelay = .Delay
                                    ElseIf (.Delay > dMaxDelay) Then
                                        dMaxDelay = .Delay
                                    End If
                                Case Miroria.WirelessChEmulator.DelayModeType.OSCILLATION_DELAY
                                    Dim dMaxOsc, dMinOsc As Double
                                    ' An oscillating path sweeps Delay plus or minus DelayOscAmpl,
                                    ' so both ends of the swing count; a delay of 3 with an
                                    ' amplitude of 1 covers 2 to 4.
                                    dMinOsc = .Delay - .DelayOscAmpl
                                    dMaxOsc = .Delay + .DelayOscAmpl
                                    If (bCalculateMinMax) Then
                                        dMinDelay = dMinOsc
                                        dMaxDelay = dMaxOsc
                                        bCalculateMinMax = False
                                    Else
                                        If (dMinOsc < dMinDelay) Then dMinDelay = dMinOsc
                                        If (dMaxOsc > dMaxDelay) Then dMaxDelay = dMaxOsc
                                    End If
                                ' Turbo-fade paths are only flagged here; their extent comes from
                                ' the channel delay bins after the loop.
                                Case Miroria.WirelessChEmulator.DelayModeType.TURBO_FADE_DELAY
                                    ' One of Paths is on
                                    bPathsAreOn = True
                            End Select
                        End If

                    End With

                Next

                ' Each active delay bin is merged into the extremes the same way, and it seeds
                ' them if no fixed or oscillating path did.
                If (bPathsAreOn) Then
                    With m_Fader.Channel(m_iChannel)
                        For i = 0 To .NumActiveDelayBins - 1
                            If (Not bCalculateMinMax) Then
                                If (.BDDelayBin(i) < dMinDelay) Then
                                    dMinDelay = .BDDelayBin(i)
                                ElseIf (.BDDelayBin(i) > dMaxDelay) Then
                                    dMaxDelay = .BDDelayBin(i)
                                End If
                            Else
                                dMinDelay = .BDDelayBin(i)
                                dMaxDelay = .BDDelayBin(i)
                                bCalculateMinMax = False
                            End If
                        Next i
                    End With
                End If

                'time as far as the user's concerned is measured in microseconds
                dMinDelay *= 1000000
                ' Both extremes are multiplied by 1000000, so a path at 0.0000037 becomes 3.7 on
                ' the axis.
                dMaxDelay *= 1000000

                ' When no delay is positive, the axis falls back to 0 to 10, and the ladder below
                ' then turns 10 into 12 with a step of 2. The lower bound is 0 in both branches,
                ' so dMinDelay does not affect the axis.
                If (dMaxDelay <= 0) Then
                    m_XAxisScale.MinValue = 0
                    m_XAxisScale.MaxValue = 10
                Else
                    'this min delay defaults to 0
                    m_XAxisScale.MinValue = 0
                    m_XAxisScale.MaxValue = dMaxDelay
                End If

                ' Picks a tick step of 1, 2 or 5 times a power of ten from the raw maximum, then
                ' rounds the maximum up with Ceiling((max + step) / step) * step. This leaves at
                ' least one step of headroom. For 37, the <= 50 branch gives Ceiling(42 / 5) * 5 =
                ' 45 with step 5. NumDecimals shrinks as the step grows.
                dTempValue = m_XAxisScale.MaxValue

                If (dTempValue < 0.002) Then
                    m_XAxisScale.MaxValue = System.Math.Ceiling((m_XAxisScale.MaxValue + 0.0002) _
                                                                / 0.0002) _
                                                                * 0.0002
                    m_XAxisScale.StepValue = 0.0002
                    m_XAxisScale.NumDecimals = 4
                ElseIf (dTempValue < 0.005) Then
                    m_XAxisScale.MaxValue = System.Math.Ceiling((m_XAxisScale.MaxValue + 0.0005) _
                                                                / 0.0005) _
                                                                * 0.0005
                    m_XAxisScale.StepValue = 0.0005
                    m_XAxisScale.NumDecimals = 4
                ElseIf (dTempValue < 0.01) Then
                    m_XAxisScale.MaxValue = System.Math.Ceiling((m_XAxisScale.MaxValue + 0.001) _
                                                                / 0.001) _
                                                                * 0.001
                    m_XAxisScale.StepValue = 0.001
                    m_XAxisScale.NumDecimals = 4
                ElseIf (dTempValue < 0.02) Then
                    m_XAxisScale.MaxValue = System.Math.Ceiling((m_XAxisScale.MaxValue + 0.002) _
                                                                / 0.002) _
                                                                * 0.002
                    m_XAxisScale.StepValue = 0.002
                    m_XAxisScale.NumDecimals = 3
                ElseIf (dTempValue < 0.05) Then
                    m_XAxisScale.MaxValue = System.Math.Ceiling((m_XAxisScale.MaxValue + 0.005) _
                                                                / 0.005) _
                                                                * 0.005
                    m_XAxisScale.StepValue = 0.005
                    m_XAxisScale.NumDecimals = 3
                ElseIf (dTempValue < 0.1) Then
                    m_XAxisScale.MaxValue = System.Math.Ceiling((m_XAxisScale.MaxValue + 0.01) _
                                                                / 0.01) _
                                                                * 0.01
                    m_XAxisScale.StepValue = 0.01
                    m_XAxisScale.NumDecimals = 3
                ElseIf (dTempValue < 0.2) Then
                    m_XAxisScale.MaxValue = System.Math.Ceiling((m_XAxisScale.MaxValue + 0.02) _
                                                                / 0.02) _
                                                                * 0.02
                    m_XAxisScale.StepValue = 0.02
                    m_XAxisScale.NumDecimals = 2
                ElseIf (dTempValue < 0.5) Then
                    m_XAxisScale.MaxValue = System.Math.Ceiling((m_XAxisScale.MaxValue + 0.05) _
                                                                / 0.05) _
                                                                * 0.05
                    m_XAxisScale.StepValue = 0.05
                    m_XAxisScale.NumDecimals = 2
                ElseIf (dTempValue < 1.0) Then
                    m_XAxisScale.MaxValue = System.Math.Ceiling((m_XAxisScale.MaxValue + 0.1) _
                                                                / 0.1) _
                                                                * 0.1
                    m_XAxisScale.StepValue = 0.1
                    m_XAxisScale.NumDecimals = 2
                ElseIf (dTempValue < 2.0) Then
                    m_XAxisScale.MaxValue = System.Math.Ceiling((m_XAxisScale.MaxValue + 0.2) _
                                                                / 0.2) _
                                                                * 0.2
                    m_XAxisScale.StepValue = 0.2
                    m_XAxisScale.NumDecimals = 1
                ElseIf (dTempValue < 5.0) Then
                    m_XAxisScale.MaxValue = System.Math.Ceiling((m_XAxisScale.MaxValue + 0.5) _
                                                                / 0.5) _
                                                                * 0.5
                    m_XAxisScale.StepValue = 0.5
                    m_XAxisScale.NumDecimals = 1
                ElseIf (dTempValue < 10.0) Then
                    ' This branch adds one step directly without rounding, so 7.3 becomes 8.3 with
                    ' step 1.
                    m_XAxisScale.MaxValue = m_XAxisScale.MaxValue + 1.0
                    m_XAxisScale.StepValue = 1.0
                    m_XAxisScale.NumDecimals = 1
                ElseIf (dTempValue <= 20.0) Then
                    m_XAxisScale.MaxValue = System.Math.Ceiling((m_XAxisScale.MaxValue + 2.0) _
                                                                / 2.0) _
                                                                * 2.0
                    m_XAxisScale.StepValue = 2.0
                    m_XAxisScale.NumDecimals = 0
                ElseIf (dTempValue <= 50.0) Then
                    m_XAxisScale.MaxValue = System.Math.Ceiling((m_XAxisScale.MaxValue + 5.0) _
                                                                / 5.0) _
                                                                * 5.0
                    m_XAxisScale.StepValue = 5.0
                    m_XAxisScale.NumDecimals = 0
                ElseIf (dTempValue <= 100.0) Then
                    m_XAxisScale.MaxValue = System.Math.Ceiling((m_XAxisScale.MaxValue + 10.0) _
                                                                / 10.0) _
                                                                * 10.0
                    m_XAxisScale.StepValue = 10.0
                    m_XAxisScale.NumDecimals = 0
                ElseIf (dTempValue <= 200.0) Then
                    m_XAxisScale.MaxValue = System.Math.Ceiling((m_XAxisScale.MaxValue + 20.0) _
                                                                / 20.0) _
                                                                * 20.0
                    m_XAxisScale.StepValue = 20.0
                    m_XAxisScale.NumDecimals = 0
                ElseIf (dTempValue <= 500.0) Then
                    m_XAxisScale.MaxValue = System.Math.Ceiling((m_XAxisScale.MaxValue + 50.0) _
                                                                / 50.0) _
                                                                * 50.0
                    m_XAxisScale.StepValue = 50.0
                    m_XAxisScale.NumDecimals = 0
                ElseIf (dTempValue <= 1000.0) Then
                    m_XAxisScale.MaxValue = System.Math.Ceiling((m_XAxisScale.MaxValue + 100.0) _
                                                                / 100.0) _
                                                                * 100.0
                    m_XAxisScale.StepValue = 100.0
                    m_XAxisScale.NumDecimals = 0
                Else
                    ' Anything above 1000 uses a step of 200, so 1130 becomes Ceiling(1330 / 200)
                    ' * 200 = 1400.
                    m_XAxisScale.MaxValue = System.Math.Ceiling((m_XAxisScale.MaxValue + 200.0) _
                                                                / 200.0) _
                                                                * 200.0
                    m_XAxisScale.StepValue = 200.0
                    m_XAxisScale.NumDecimals = 0
                End If

                'the number of bins is fixed in this display
                m_XAxisScale.NumberOfBins = NUMBER_OF_BINS

                Try
                    ' The chart lock nests inside the instrument lock. Refresh and
                    ' InitializeDataPoints take only the chart lock, so the lock order stays
                    ' consistent.
                    System.Threading.Monitor.Enter(m_Chart)

                    With m_XAxis
                        .Min = 0  '0 to 2 microseconds...trying letting this remain fixed
                        .Max = m_XAxisScale.MaxValue
                        .Step = m_XAxisScale.StepValue
                        ' Minor ticks fall halfway between the major ones.
                        .MinorStep = m_XAxis.Step / 2

                        .LabelsFormat.Decimals = m_XAxisScale.NumDecimals
                        .Title.Text = "Delay (us)"
                    End With

                Finally
                    System.Threading.Monitor.Exit(m_Chart)
                End Try
            End If

        Finally
            System.Threading.Monitor.Exit(m_Fader)
        End Try

    End Sub
    ''' <summary>
    ''' Configures the chart as a clustered 3D display, sets both axes to their defaults, then
    ''' builds the empty data grid. The chart lock is released before InitializeDataPoints, which
    ''' takes it again on its own.
    ''' </summary>
    Public Overrides Sub InitializeChart()

        ' try to get a mutex around the chart object memory until finished
        Try
            System.Threading.Monitor.Enter(m_Chart)

            m_Chart.Chart3D = True
            m_Chart.Cluster = True

            ' Clearing everything first means a repeated call starts from a blank chart.
            m_Chart.ClearData(SysaVo.ChartFX.ClearDataFlag.Everything)
            m_Chart.MultipleColors = False
            m_Chart.AllowEdit = False
            m_Chart.ContextMenus = False
            m_Chart.ToolBar = False

            '*******************************************************************************************
            'set up the Y axis constraints for our chart
            '*******************************************************************************************

            'the range is purposely kept off-screen
            'We throw noise into the displays...overflow percolates positive dB values
            'to the top of the display
            m_Chart.AxisY.Min = 0
            ' 0 to YAxisRange is the shifted form of -80 to 30 dB, matching how Refresh stores
            ' power.
            m_Chart.AxisY.Max = Me.YAxisRange

            'do away with the axes for now
            m_Chart.AxisX.Visible = False
            m_Chart.AxisY.Visible = False

            '*******************************************************************************************
            'set up the X axis constraints for our chart
            '*******************************************************************************************

            'give us a reference to the X axis
            m_XAxis = m_Chart.Axis(AxisEnum.AxisX)

            ' The starting scale is 0 to 2 with 0.1 major and 0.05 minor ticks, until RescaleAxes
            ' derives one from the path settings.
            With m_XAxis
                .Visible = True
                .Min = 0                            'always at 0us.
                .Max = DEF_X_AXIS_MAX               'maximum is 2us
                .Step = DEF_X_AXIS_STEP             '0.1us
                .MinorGridlines = True
                .MinorStep = DEF_X_AXIS_MINOR_STEP

                .YAxis = False 'in reality, NO, but it makes for an interesting display
                .Gridlines = True
                'Axis on Right or Left
                .Position = AxisPosition.Near

                .Title.Text = "Delay (us)"
            End With

            '****************************************************************************************************************
            'set up the Y axis constraints for our chart
            '****************************************************************************************************************

            'give us a reference to the Y axis
            m_YAxis = m_Chart.Axis(AxisEnum.AxisY)

            ' These labels are in dB, and GetTip converts point values to the same scale.
            With m_YAxis
                .Visible = True
                .Min = DEF_Y_AXIS_MIN       '-80 dB
                .Max = DEF_Y_AXIS_MAX       ' 30 dB
                .Step = DEF_Y_AXIS_STEP     'in 10 dB Increments

                .YAxis = True 'in this case, the axis values are power
                .Gridlines = True
                'Axis on Right or Left
                .Position = AxisPosition.Near

                .Title.Text = "Relative Power (dB)"
            End With

        Finally
            System.Threading.Monitor.Exit(m_Chart)
        End Try


        ' Called after the lock is released. It takes the chart lock again and fills all 6 by 50
        ' points with the empty marker.
        Me.InitializeDataPoints(NUMBER_OF_SERIES, NUMBER_OF_BINS)

    End Sub

#End Region

End Class
