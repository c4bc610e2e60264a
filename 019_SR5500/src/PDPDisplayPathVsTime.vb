Imports System.Threading
Imports SysaVo.ChartFX
Imports Miroria.WirelessChEmulator

''' <summary>
''' Plots the power of one path of one channel as a history, newest value in bin 0 and older values
''' shifted right, up to NumberOfBins entries.
''' </summary>
Class PDPDisplayPathVsTime
    Inherits SR5500.PDPDisplayBase

    Private Const NUMBER_OF_BINS As Integer = 100
    Private Const NUMBER_OF_SERIES As Integer = 1
    Private Const INSTANTANEOUS_SERIES As Integer = 0


    Private m_OccupiedBins As ArrayList
    Private m_iPathToDisplay As Integer

    Public Sub New(ByVal ptrChart As Chart, ByVal ptrFader As Miroria.WirelessChEmulator.Instrument, ByVal iChannel As Integer)
        MyBase.New(ptrChart, ptrFader, iChannel)
        ' Must be created before InitializeChart, because InitializeDataPoints clears it.
        m_OccupiedBins = New ArrayList
        m_iPathToDisplay = 0
        Call InitializeChart()
    End Sub

    Public Property PathToDisplay() As Integer
        Get
            PathToDisplay = m_iPathToDisplay
        End Get
        Set(ByVal Value As Integer)
            m_iPathToDisplay = Value
            ' Changing the path wipes the chart and the history, so values from two paths are
            ' never mixed on one trace.
            Call InitializeDataPoints(1, NUMBER_OF_BINS)
        End Set
    End Property

    Protected Overrides Sub InitializeDataPoints(ByVal iNumOfSeries As Integer, ByVal iNumBins As Integer)
        Dim i As Integer
        Dim j As Integer

        Try
            Monitor.Enter(m_Chart)
            ' Open the data structure and begin manipulating its contents 
            m_Chart.OpenData(1, iNumOfSeries, iNumBins)

            For i = 0 To iNumBins - 1
                For j = 0 To iNumOfSeries - 1
                    ' Clear the data with a hidden value
                    m_Chart.Value(j, i) = 1.0E+108
                Next j
            Next i

            ' Close the data structure
            m_Chart.CloseData(1)

            For i = 0 To iNumOfSeries - 1
                ' Initially assign blue colors to each series
                ' Then darken the actual color for each series
                m_Chart.Series(i).Color = Color.DodgerBlue
                m_Chart.Series(i).AlternateColor = Color.MidnightBlue
            Next

            ' This displays the most recent power sample
            m_Chart.Series(INSTANTANEOUS_SERIES).MarkerShape = MarkerShape.None
            m_Chart.Series(INSTANTANEOUS_SERIES).LineWidth = 2
            m_Chart.Series(INSTANTANEOUS_SERIES).Color = Color.Yellow ' Changed from Cyan based on customer feedback

            ' Flush the existing environment
            m_OccupiedBins.Clear()
        Finally
            Monitor.Exit(m_Chart)
        End Try

    End Sub

    Public Overrides Sub Refresh(ByVal Sample As ChannelSample)
        ' When the path is disabled the history is not advanced, so the trace freezes.
        ' Sample.Power must have an entry at m_iPathToDisplay.
        If m_Fader.Channel(m_iChannel).Path(m_iPathToDisplay).IsEnabled Then
            ' There is no need to update this display if the m_iPathToDisplay path is not enabled

            Try
                Monitor.Enter(m_Chart)
                ' Open the data structure and begin manipulating its contents.
                m_Chart.OpenData((COD.Values), 1, m_XAxisScale.NumberOfBins)

                ' Now, add the most recent power of the displayed path into the first index
                ' of the recorded samples.
                m_OccupiedBins.Insert(0, CType(Sample.Power(m_iPathToDisplay), Double) + YAxisShift) 'YAxisShift is used to display in positive region

                ' Only NumberOfBins samples are displayed.  If m_OccupiedBins exceeds
                ' that number of entries, remove the last entry.
                If m_OccupiedBins.Count > m_XAxisScale.NumberOfBins Then
                    m_OccupiedBins.RemoveAt(m_OccupiedBins.Count - 1)
                End If

                Dim i As Integer
                ' Bins beyond Count keep the hidden value written by InitializeDataPoints, so a
                ' partly filled history draws only its occupied bins.
                For i = 0 To m_OccupiedBins.Count - 1
                    ' Then transfer all of the values into the chart.
                    m_Chart.Value(0, i) = m_OccupiedBins.Item(i)
                Next

                m_Chart.Update()

                ' Close the data structure
                m_Chart.CloseData((COD.Values))
            Finally
                Monitor.Exit(m_Chart)
            End Try
        End If
    End Sub

    Public Overrides Sub RescaleAxes()
        ' Locks are taken fader first, then chart. Other code holding both should take them in the
        ' same order.
        Monitor.Enter(m_Fader)
        Try
            If m_Fader.Channel(m_iChannel).NumPaths > 0 Then
                ' Check to determine if the Path is enabled.
                If m_Fader.Channel(m_iChannel).Path(m_iPathToDisplay).IsEnabled Then
                    ' This scale value determines how many samples are being stored in the
                    ' chart.
                    m_XAxisScale.MinValue = 0
                    m_XAxisScale.MaxValue = 100

                    m_XAxisScale.NumberOfBins = NUMBER_OF_BINS
                End If

                Try
                    Monitor.Enter(m_Chart)

                    With m_XAxis
                        .Min = 0                ' Min = 0 makes the axis grid look evenly spaced
                        .Max = 100
                        ' The minor step is always half of this major step.
                        .Step = m_XAxisScale.Resolution * 10
                        .MinorStep = m_XAxis.Step / 2
                        .LabelsFormat.Decimals = 0 ' No decimals on the axis labels
                        .Title.Text = "Sample History"
                    End With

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
            m_Chart.Gallery = Gallery.Lines

            ' The background area is going to be black by default
            m_Chart.InsideColor = Color.Black

            ' Erase all of data from the control.
            m_Chart.ClearData(CType(67108864, ClearDataFlag))

            ' By preventing modifications by the user outside of this control, we are assuming
            ' the control will keep track of all adjustments for it.
            m_Chart.AllowEdit = False

            m_Chart.ContextMenus = False
            m_Chart.ToolBar = False


            '========================================================================
            ' Do not display the X-Y sides of the chart.  The lowest power is 0.
            m_Chart.AxisY.Min = 0
            m_Chart.AxisY.Max = YAxisRange
            m_Chart.AxisX.Visible = False
            m_Chart.AxisY.Visible = False

            ''' Define the configuration for the horizontal axis
            ' NOTE: Any changes made to the axis labels characteristics MUST be updated in the 
            '       RescaleAxes routine
            m_XAxis = m_Chart.Axis(3)   'Assign axis attributes
            With m_XAxis
                .Visible = True
                .Min = 0
                ' Starts at 2 (100 / 50). RescaleAxes later sets the range to 0 to 100.
                .Max = NUMBER_OF_BINS / 50  ' This X axis is for path vs time
                .Step = DEF_X_AXIS_STEP
                .MinorGridlines = True
                .MinorStep = DEF_X_AXIS_MINOR_STEP
                .YAxis = False
                .Gridlines = True
                .Position = AxisPosition.Near
                .Title.Text = "Delay (ms)" ' This is horizontal (X) axis
            End With

            ''' Define the vertical amplitude axis attributes
            m_YAxis = m_Chart.Axis(4) ' This is Y-axis for the current channel power vs time
            With m_YAxis
                .Visible = True
                .Min = -80
                .Max = 30
                .Step = 10
                .YAxis = True
                .Gridlines = True
                .Position = AxisPosition.Near
            End With
        Finally
            Monitor.Exit(m_Chart)
        End Try

        ' Runs after the axes are configured and resets both the chart data and the history list.
        InitializeDataPoints(1, NUMBER_OF_BINS)
    End Sub

End Class
