' Draws a two-dimensional power delay profile for one fader channel on a chart with three series:
' bars for instantaneous path power, scatter markers for each path's share of total power, and a
' line for an AWGN noise floor. InitializeChart sets up the axes, then InitializeDataPoints fills
' every bin with an empty marker. RescaleAxes reads the channel's enabled paths to size the delay
' axis, recompute the relative values and draw the noise. Refresh then places each posted sample's
' delays into the bins. The chart object is locked around each chart access, and where both locks
' are needed the fader is locked first.
Option Strict On
Option Explicit On 
Imports System.Threading
Imports SysaVo.ChartFX
Imports Miroria.WirelessChEmulator

Friend Class PDPDisplay2D
    Inherits PDPDisplayBase


    ''' <summary>
    ''' Bin indices written by the previous Refresh; the next Refresh resets only these bins to the
    ''' empty marker instead of clearing every bin, and an index can appear more than once when
    ''' several delays share a bin.
    ''' </summary>
    Private m_OccupiedBins As ArrayList
    Private m_bDisplayRelativePathLoss As Boolean = False
    ''' <summary>
    ''' One dB value per enabled path, in path order, giving that path's power relative to the
    ''' summed power of all enabled paths; filled by CalcRelPathLossValues and read by Refresh under
    ''' the chart lock.
    ''' </summary>
    Private m_RelPathLossValues As New ArrayList

    Private m_iUnitNum As Integer

    ''' <summary>
    ''' Series indices 0 to 2 also match the legend entries set in InitializeDataPoints.
    ''' </summary>
    Private Const NUMBER_OF_SERIES As Integer = 3
    Private Const INSTANTANEOUS_SERIES As Integer = 0
    Private Const RELATIVE_SERIES As Integer = 1
    Private Const NOISE_SERIES As Integer = 2

    ''' <summary>
    ''' Bin count used both when the data is first opened and when RescaleAxes resets the axis
    ''' scale.
    ''' </summary>
    Private Const NUMBER_OF_BINS As Integer = 100

    Public Sub New(ByVal ptrChart As Chart, ByVal ptrFader As Instrument, ByVal iChannel As Integer, ByVal bDispRelPathLoss As Boolean, ByVal iUnitNum As Integer)
        MyBase.New(ptrChart, ptrFader, iChannel)

        ' InitializeChart runs before the fields below are set; it touches only the chart and
        ' axes, so it does not need them.
        InitializeChart()

        m_OccupiedBins = New ArrayList

        m_iUnitNum = iUnitNum

        ' Stored directly rather than through the property, so no relative values are computed
        ' here; RescaleAxes computes them.
        m_bDisplayRelativePathLoss = bDispRelPathLoss
    End Sub


    Public Property DisplayRelativePathLoss() As Boolean
        Get
            Return m_bDisplayRelativePathLoss
        End Get
        Set(ByVal Value As Boolean)
            m_bDisplayRelativePathLoss = Value

            ' Values are recomputed only when the display is turned on. Turning it off keeps the
            ' list, and the markers vanish on the next Refresh because occupied bins are reset and
            ' no new relative points are written.
            If m_bDisplayRelativePathLoss Then
                CalcRelPathLossValues()
            End If
        End Set
    End Property


    ' Initialize the data points of the chart data based on the source of the data.
    Protected Overrides Sub InitializeDataPoints(ByVal iNumOfSeries As Integer, ByVal iNumBins As Integer)
        Try
            Monitor.Enter(m_Chart)

            m_Chart.Scheme = CType(3, SysaVo.ChartFX.Scheme)
            m_Chart.Series(INSTANTANEOUS_SERIES).Gallery = Gallery.Bar
            m_Chart.Series(INSTANTANEOUS_SERIES).Color = Color.DodgerBlue
            m_Chart.Series(INSTANTANEOUS_SERIES).AlternateColor = Color.MidnightBlue
            m_Chart.Series(RELATIVE_SERIES).Gallery = Gallery.Scatter
            m_Chart.Series(RELATIVE_SERIES).Color = Color.Orange
            m_Chart.Series(RELATIVE_SERIES).AlternateColor = Color.Orange
            m_Chart.Series(RELATIVE_SERIES).MarkerShape = MarkerShape.Marble
            m_Chart.Series(RELATIVE_SERIES).MarkerSize = 4
            m_Chart.Series(NOISE_SERIES).Gallery = Gallery.Lines
            m_Chart.Series(NOISE_SERIES).MarkerShape = MarkerShape.None
            m_Chart.Series(NOISE_SERIES).LineWidth = 2
            m_Chart.Series(NOISE_SERIES).Color = Color.Red
            m_Chart.Series(NOISE_SERIES).AlternateColor = Color.DarkRed

            m_Chart.SerLegBox = True

            m_Chart.SerLeg(0) = "Instantaneous Path Loss"
            m_Chart.SerLeg(1) = "Relative Path Loss"
            m_Chart.SerLeg(2) = "AWGN"


            ' The data must be opened with the series and bin counts before values are written,
            ' then updated and closed so the chart shows them.
            m_Chart.OpenData(COD.Values, iNumOfSeries, iNumBins)

            Dim iBin As Integer
            For iBin = 0 To iNumBins - 1
                ' 1.0E+108 serves as the empty-bin marker: Refresh compares against it to tell
                ' whether a bin already holds a value.
                m_Chart.Value(INSTANTANEOUS_SERIES, iBin) = 1.0E+108
                m_Chart.Value(RELATIVE_SERIES, iBin) = 1.0E+108
                m_Chart.Value(NOISE_SERIES, iBin) = 1.0E+108

            Next

            m_Chart.Update()
            m_Chart.CloseData(COD.Values)
        Finally
            Monitor.Exit(m_Chart)
        End Try
    End Sub


    ''' <summary>
    ''' Called by RescaleAxes and by the property setter, so the values reflect the path settings as
    ''' of the most recent of those calls.
    ''' </summary>
    Private Sub CalcRelPathLossValues()
        Dim i As Integer
        ' The fader is locked so the path list cannot change while it is read; the chart lock is
        ' taken inside it, the same order RescaleAxes uses.
        Monitor.Enter(m_Fader)
        Try

            ' With no paths at all the list keeps its previous contents.
            If m_Fader.Channel(m_iChannel).NumPaths > 0 Then
                Dim dSum As Double = 0
                Dim pathobj As PathObj
                Dim dPathRelPathLoss As Double

                ' The chart lock keeps Refresh from reading the list while it is cleared and
                ' refilled.
                SyncLock m_Chart
                    m_RelPathLossValues.Clear()

                    For i = 0 To m_Fader.Channel(m_iChannel).NumPaths - 1
                        pathobj = m_Fader.Channel(m_iChannel).Path(i)

                        If pathobj.IsEnabled Then
                            ' Converts the path's loss in dB to a linear power ratio; for example
                            ' losses of 0 and 3 dB give 1 and about 0.501.
                            dPathRelPathLoss = 10 ^ (pathobj.RelPathLoss / -10)

                            m_RelPathLossValues.Add(dPathRelPathLoss)

                            dSum = dSum + dPathRelPathLoss
                        End If

                        pathobj = Nothing
                    Next

                    ' Each linear value is turned back into dB relative to the sum; continuing the
                    ' example, the sum 1.501 yields about -1.76 dB and -4.77 dB. If no path is
                    ' enabled the list is empty and this loop does not run, so the zero sum is
                    ' never divided into.
                    For i = 0 To m_RelPathLossValues.Count - 1
                        m_RelPathLossValues(i) = 10 * System.Math.Log10(CDbl(m_RelPathLossValues(i)) / dSum)
                    Next
                End SyncLock
            End If

        Finally
            Monitor.Exit(m_Fader)
        End Try
    End Sub

    ' Refreshes the chart based on new data posted for a channel from the faders.
    Public Overrides Sub Refresh(ByVal Sample As ChannelSample)
        Dim i As Integer
        Dim iBinNum As Integer

        Try
            Try
                Utilities.Trace(m_iUnitNum, False, "GUI: PDPDisplay2D.Refresh:  Attempting to lock the chart.", Utilities.TraceLevels.Medium)
                ' Only the chart is locked here; the sample carries the data, so the fader is not
                ' touched.
                Monitor.Enter(m_Chart)
                Utilities.Trace(m_iUnitNum, False, "GUI: PDPDisplay2D.Refresh:  Chart was locked.", Utilities.TraceLevels.Medium)

                m_Chart.OpenData(COD.Values, 3, m_XAxisScale.NumberOfBins)

                ' Resetting just the bins used last time empties the bar and scatter series; the
                ' noise series is left as RescaleAxes drew it.
                If m_OccupiedBins.Count > 0 Then
                    For i = 0 To m_OccupiedBins.Count - 1
                        m_Chart.Value(INSTANTANEOUS_SERIES, CInt(m_OccupiedBins(i))) = 1.0E+108
                        m_Chart.Value(RELATIVE_SERIES, CInt(m_OccupiedBins(i))) = 1.0E+108
                    Next
                End If
                m_OccupiedBins.Clear()

                For i = 0 To Sample.Delay.Count - 1
                    ' The delay is multiplied by 1000, offset by the axis minimum, divided by the
                    ' bin width and rounded to the nearest bin by CInt; for example 0.0025 with
                    ' minimum 0 and a resolution of 0.1 gives 2.5 / 0.1 = 25.
                    iBinNum = CInt((CDbl(Sample.Delay(i)) * 1000 - m_XAxisScale.MinValue) / m_XAxisScale.Resolution)

                    ' Delays that map outside 0 to NumberOfBins - 1 are dropped and not recorded
                    ' as occupied.
                    If iBinNum <= m_XAxisScale.NumberOfBins - 1 And iBinNum >= 0 Then
                        ' When several delays fall in one bin, the bar keeps the highest shifted
                        ' power.
                        If m_Chart.Value(INSTANTANEOUS_SERIES, iBinNum) <> 1.0E+108 Then
                            If m_Chart.Value(INSTANTANEOUS_SERIES, iBinNum) < CDbl(Sample.Power(i)) + YAxisShift Then
                                m_Chart.Value(INSTANTANEOUS_SERIES, iBinNum) = CDbl(Sample.Power(i)) + YAxisShift
                            End If
                        Else
                            m_Chart.Value(INSTANTANEOUS_SERIES, iBinNum) = CDbl(Sample.Power(i)) + YAxisShift
                        End If

                        ' Relative values are paired with sample entries by position, so entry i
                        ' takes the value of the i-th enabled path; entries beyond the list get no
                        ' marker.
                        If m_bDisplayRelativePathLoss AndAlso i <= m_RelPathLossValues.Count - 1 Then
                            m_Chart.Value(RELATIVE_SERIES, iBinNum) = CDbl(m_RelPathLossValues(i)) + YAxisShift
                        End If

                        m_OccupiedBins.Add(iBinNum)
                    End If
                Next

                Utilities.Trace(m_iUnitNum, False, "GUI: PDPDisplay2D.Refresh:  Updating the chart.", Utilities.TraceLevels.Medium)
                m_Chart.Update()
                m_Chart.CloseData(COD.Values)
            Finally
                Monitor.Exit(m_Chart)
                Utilities.Trace(m_iUnitNum, False, "GUI: PDPDisplay2D.Refresh:  Unlocking the chart.", Utilities.TraceLevels.Medium)
            End Try

        Catch ex As System.Exception
            ' An aborted refresh thread ends quietly. Any other exception is traced, and breaks into
            ' an attached debugger.
            ' Neither is rethrown, so the frame is simply dropped.
            If Not TypeOf ex Is ThreadAbortException Then
                Utilities.Trace(m_iUnitNum, False, "GUI: PDPDisplay2D.Refresh:  " & ex.ToString(), Utilities.TraceLevels.Medium)
                If Debugger.IsAttached Then
                    Debugger.Break()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sizes the delay axis to the largest delay any enabled path can reach, then redraws the noise
    ''' series.
    ''' </summary>
    Public Overrides Sub RescaleAxes()
        Dim dMaxDelay As Double
        Dim dMinDelay As Double
        Dim bFirstTime As Boolean = True
        Dim bNonCSMPath As Boolean = False

        ' Relative values are recomputed first, and that call releases its locks before this
        ' method takes its own.
        CalcRelPathLossValues()

        Monitor.Enter(m_Fader)

        Try

            ' With no paths the axes, bin count and noise series are all left unchanged.
            If m_Fader.Channel(m_iChannel).NumPaths > 0 Then

                Dim i As Integer
                For i = 0 To m_Fader.Channel(m_iChannel).NumPaths - 1
                    With m_Fader.Channel(m_iChannel).Path(i)
                        If .IsEnabled Then
                            ' Each delay mode widens the range differently: a static path adds its
                            ' delay, an oscillating path adds its delay plus and minus the
                            ' oscillation amplitude, and a modulating path only sets a flag so the
                            ' channel's delay bins are scanned afterwards.
                            Select Case .DelayMode
                                Case DelayModeType.Static
                                    ' bFirstTime seeds min and max from the first value found, so
                                    ' no starting value is needed.
                                    If bFirstTime Then
                                        dMinDelay = CDbl(.Delay)
                                        dMaxDelay = CDbl(.Delay)
                                        bFirstTime = False
                                    Else
                                        ' The ElseIf is enough because, once seeded, a value below
                                        ' the minimum cannot also exceed the maximum.
                                        If CDbl(.Delay) < dMinDelay Then
                                            dMinDelay = CDbl(.Delay)
                                        ElseIf CDbl(.Delay) > dMaxDelay Then
                                            dMaxDelay = CDbl(.Delay)
                                        End If
                                    End If

                                Case DelayModeType.Oscillating
                                    Dim dTempMax As Double = CDbl(.Delay + .DelayOscAmpl)
                                    Dim dTempMin As Double = CDbl(.Delay - .DelayOscAmpl)

                                    If Not bFirstTime Then
                                        If dTempMin < dMinDelay Then
                                            dMinDelay = dTempMin
                                        End If

                                        If dTempMax > dMaxDelay Then
                                            dMaxDelay = dTempMax
                                        End If

                                    Else
                                        dMinDelay = dTempMin
                                        dMaxDelay = dTempMax
                                        bFirstTime = False
                                    End If

                                Case DelayModeType.Modulating

                                    bNonCSMPath = True
                            End Select
                        End If
                    End With
                Next

                ' The channel's active delay bins stand in for modulating path delays; they are
                ' scanned once, however many modulating paths there are.
                If bNonCSMPath Then
                    With m_Fader.Channel(m_iChannel)
                        For i = 0 To .NumActiveDelayBins - 1

                            If Not bFirstTime Then
                                If .BDDelayBin(i) < dMinDelay Then
                                    dMinDelay = .BDDelayBin(i)
                                ElseIf .BDDelayBin(i) > dMaxDelay Then
                                    dMaxDelay = .BDDelayBin(i)
                                End If
                            Else 'if this is the min value then set the min and max values to it 
                                dMinDelay = .BDDelayBin(i)
                                dMaxDelay = .BDDelayBin(i)
                                bFirstTime = False
                            End If
                        Next
                    End With
                End If


                dMinDelay *= 1000000	 'units converion: change the delay into usec.
                dMaxDelay *= 1000000	 'units converion: change the delay into usec.


                ' If no enabled path contributed a delay, dMaxDelay stays 0 and the axis falls
                ' back to 10. The axis always starts at 0, whatever the smallest delay.
                If dMaxDelay <= 0 Then
                    m_XAxisScale.MinValue = 0
                    m_XAxisScale.MaxValue = 10
                Else
                    m_XAxisScale.MinValue = 0
                    m_XAxisScale.MaxValue = dMaxDelay
                End If


                ' Cases are tried in ascending order and the first match wins. Most round the
                ' maximum up to a multiple of the step with at least one step of headroom: 3.7
                ' hits Case Is < 5 and gives 0.5 * Ceiling(4.2 / 0.5) = 4.5, and an exact 4.0 also
                ' gives 4.5. The fallback 10 is not below 10, so it becomes 12 with a step of 2.
                Select Case m_XAxisScale.MaxValue
                    Case Is < 0.002
                        m_XAxisScale.MaxValue = 0.0002 * System.Math.Ceiling((m_XAxisScale.MaxValue + 0.0002) / 0.0002)
                        m_XAxisScale.StepValue = 0.0002
                        m_XAxisScale.NumDecimals = 4

                    Case Is < 0.005
                        m_XAxisScale.MaxValue = 0.0005 * System.Math.Ceiling((m_XAxisScale.MaxValue + 0.0005) / 0.0005)
                        m_XAxisScale.StepValue = 0.0005
                        m_XAxisScale.NumDecimals = 4

                    Case Is < 0.01
                        m_XAxisScale.MaxValue = 0.001 * System.Math.Ceiling((m_XAxisScale.MaxValue + 0.001) / 0.001)
                        m_XAxisScale.StepValue = 0.001
                        m_XAxisScale.NumDecimals = 4

                    Case Is < 0.02
                        m_XAxisScale.MaxValue = 0.002 * System.Math.Ceiling((m_XAxisScale.MaxValue + 0.002) / 0.002)
                        m_XAxisScale.StepValue = 0.002
                        m_XAxisScale.NumDecimals = 3


                    ' The base-class step constants are tested in this position, so their values
                    ' decide which maxima these two cases cover.
                    Case Is < DEF_X_AXIS_MINOR_STEP
                        m_XAxisScale.MaxValue = 0.005 * System.Math.Ceiling((m_XAxisScale.MaxValue + 0.005) / 0.005)
                        m_XAxisScale.StepValue = 0.005
                        m_XAxisScale.NumDecimals = 3

                    Case Is < DEF_X_AXIS_STEP
                        m_XAxisScale.MaxValue = 0.01 * System.Math.Ceiling((m_XAxisScale.MaxValue + 0.01) / 0.01)
                        m_XAxisScale.StepValue = 0.01
                        m_XAxisScale.NumDecimals = 3

                    Case Is < 0.2
                        m_XAxisScale.MaxValue = 0.02 * System.Math.Ceiling((m_XAxisScale.MaxValue + 0.02) / 0.02)
                        m_XAxisScale.StepValue = 0.02
                        m_XAxisScale.NumDecimals = 2

                    Case Is < 0.5
                        m_XAxisScale.MaxValue = DEF_X_AXIS_MINOR_STEP * System.Math.Ceiling((m_XAxisScale.MaxValue + DEF_X_AXIS_MINOR_STEP) / DEF_X_AXIS_MINOR_STEP)
                        m_XAxisScale.StepValue = DEF_X_AXIS_MINOR_STEP
                        m_XAxisScale.NumDecimals = 2

                    Case Is < 1
                        m_XAxisScale.MaxValue = DEF_X_AXIS_STEP * System.Math.Ceiling((m_XAxisScale.MaxValue + DEF_X_AXIS_STEP) / DEF_X_AXIS_STEP)
                        m_XAxisScale.StepValue = DEF_X_AXIS_STEP
                        m_XAxisScale.NumDecimals = 2

                    Case Is < 2
                        m_XAxisScale.MaxValue = 0.2 * System.Math.Ceiling((m_XAxisScale.MaxValue + 0.2) / 0.2)
                        m_XAxisScale.StepValue = 0.2
                        m_XAxisScale.NumDecimals = 1

                    Case Is < 5
                        m_XAxisScale.MaxValue = 0.5 * System.Math.Ceiling((m_XAxisScale.MaxValue + 0.5) / 0.5)
                        m_XAxisScale.StepValue = 0.5
                        m_XAxisScale.NumDecimals = 1

                    Case Is < 10
                        ' Here the maximum is raised by exactly one step without rounding, so 7.3
                        ' becomes 8.3.
                        m_XAxisScale.MaxValue = m_XAxisScale.MaxValue + 1
                        m_XAxisScale.StepValue = 1
                        m_XAxisScale.NumDecimals = 1


                    ' From here on the bounds are inclusive, so a maximum of exactly 20 still uses
                    ' a step of 2.
                    Case Is <= 20
                        m_XAxisScale.MaxValue = 2 * System.Math.Ceiling((m_XAxisScale.MaxValue + 2) / 2)
                        m_XAxisScale.StepValue = 2
                        m_XAxisScale.NumDecimals = 0

                    Case Is <= 50
                        m_XAxisScale.MaxValue = 5 * System.Math.Ceiling((m_XAxisScale.MaxValue + 5) / 5)
                        m_XAxisScale.StepValue = 5
                        m_XAxisScale.NumDecimals = 0

                    Case Is <= 100
                        m_XAxisScale.MaxValue = 10 * System.Math.Ceiling((m_XAxisScale.MaxValue + 10) / 10)
                        m_XAxisScale.StepValue = 10
                        m_XAxisScale.NumDecimals = 0

                    Case Is <= 200
                        m_XAxisScale.MaxValue = 20 * System.Math.Ceiling((m_XAxisScale.MaxValue + 20) / 20)
                        m_XAxisScale.StepValue = 20
                        m_XAxisScale.NumDecimals = 0

                    Case Is <= 500
                        m_XAxisScale.MaxValue = 50 * System.Math.Ceiling((m_XAxisScale.MaxValue + 50) / 50)
                        m_XAxisScale.StepValue = 50
                        m_XAxisScale.NumDecimals = 0

                    Case Is <= 1000
                        m_XAxisScale.MaxValue = 100 * System.Math.Ceiling((m_XAxisScale.MaxValue + 100) / 100)
                        m_XAxisScale.StepValue = 100
                        m_XAxisScale.NumDecimals = 0

                    Case Else
                        m_XAxisScale.MaxValue = 200 * System.Math.Ceiling((m_XAxisScale.MaxValue + 200) / 200)
                        m_XAxisScale.StepValue = 200
                        m_XAxisScale.NumDecimals = 0
                End Select

                ' Refresh reads NumberOfBins both to size the data it opens and to bound the bin
                ' indices it writes.
                m_XAxisScale.NumberOfBins = NUMBER_OF_BINS

                Try
                    ' The chart lock is nested inside the fader lock, which is still held.
                    Monitor.Enter(m_Chart)

                    With m_XAxis
                        .Min = 0
                        .Max = m_XAxisScale.MaxValue
                        .Step = m_XAxisScale.StepValue
                        ' Minor gridlines fall halfway between labelled steps.
                        .MinorStep = m_XAxis.Step / 2
                        .LabelsFormat.Decimals = m_XAxisScale.NumDecimals
                        .Title.Text = "Delay (us)"
                    End With

                    If m_Fader.Channel(m_iChannel).Interferer.Mode = InterfererModeType.AWGN Then
                        Dim iBin As Integer
                        For iBin = 0 To m_XAxisScale.NumberOfBins - 1
                            ' The noise floor sits at the Y shift minus the
                            ' carrier-to-interference ratio, with Rnd adding a uniform offset from
                            ' -1 up to but not including 1 per bin; with a shift of 80 and a ratio
                            ' of 20 each bin lands between 59 and 61. It is drawn only here, so it
                            ' stays fixed between rescales.
                            m_Chart.Value(NOISE_SERIES, iBin) = CDbl(YAxisShift) - CDbl(m_Fader.Channel(m_iChannel).Interferer.CToIRatio) + Rnd() * 2 - 1
                        Next
                        m_Chart.Series(NOISE_SERIES).Visible = True
                    Else
                        m_Chart.Series(NOISE_SERIES).Visible = False
                    End If

                Finally
                    Monitor.Exit(m_Chart)
                End Try
            End If
        Finally
            Monitor.Exit(m_Fader)
        End Try
    End Sub


    Public Overrides Sub InitializeChart()
        Try
            Monitor.Enter(m_Chart)

            m_Chart.Chart3D = False
            m_Chart.ClearData(CType(67108864, ClearDataFlag))
            m_Chart.AllowEdit = False
            m_Chart.ContextMenus = False
            m_Chart.ToolBar = False

            ' Assign the selected default Y axis range
            m_Chart.AxisY.Min = 0
            m_Chart.AxisY.Max = YAxisRange


            ' The primary axes get the default range but are hidden; values are shown against the
            ' two axes configured below.
            m_Chart.AxisX.Visible = False
            m_Chart.AxisY.Visible = False

            ' Initialize X axes (delay)
            m_XAxis = m_Chart.Axis(3)

            With m_XAxis
                .Visible = True

                ' Minimum, maximum, step and minor gridlines
                .Min = 0
                ' The delay axis shows 0 to 2 until RescaleAxes sizes it from the channel.
                .Max = 2
                .Step = DEF_X_AXIS_STEP
                .MinorGridlines = True
                .MinorStep = DEF_X_AXIS_MINOR_STEP
                .YAxis = False
                .Gridlines = True

                ' Axis position
                .Position = AxisPosition.Near

                ' Labels
                .Title.Text = "Delay (us)"
            End With

            ' Initialize Y axes (power)
            m_YAxis = m_Chart.Axis(4)

            With m_YAxis
                .Visible = True

                ' Minimum, maximum, step
                .Min = -80
                ' The power axis range is set only here; RescaleAxes changes just the delay axis.
                .Max = 30
                .Step = 10


                ' Gridlines
                .YAxis = True
                .Gridlines = True


                ' Axis position
                .Position = AxisPosition.Near

                ' Labels
                .Title.Text = "Relative Power (dB)"
            End With

        Finally
            ' Axis setup and the data fill use separate chart locks, since InitializeDataPoints
            ' takes the lock itself after this one is released.
            Monitor.Exit(m_Chart)
        End Try

        ' Initialize the chart data based on the source of the data.
        InitializeDataPoints(NUMBER_OF_SERIES, NUMBER_OF_BINS)
    End Sub
End Class
