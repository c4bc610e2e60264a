' Provides the shared state for power delay profile chart displays: a chart control, the
' instrument and channel number whose paths are plotted, the axis references, and a delay scale
' that maps path delays into a fixed number of bins. Derived displays must implement
' InitializeChart, RescaleAxes, Refresh and InitializeDataPoints. The scale that RescaleAxes fills
' in is what Refresh later uses to place samples in bins. Power is stored on the chart shifted up
' by YAxisShift, so the -80 dB floor sits at 0. The tooltip handler subtracts that shift again, so
' users read relative dB.
Option Strict On

Imports SysaVo.ChartFX

Friend MustInherit Class PDPDisplayBase

    '*******************************************************************************
    '* FILE:
    '*     PDPDisplayBase.vb
    '*
    '* DESCRIPTION:
    '*     Base class for the Power Delay Profile displays.
    '*
    '*******************************************************************************

#Region " Structure Definitions "

    '*******************************************************************************
    '*                       XAxisScaleStructure
    '*******************************************************************************
    Protected Structure XAxisScaleStructure

#Region " Public Class Functions "
        ''' <summary>
        ''' Divides Range by NumberOfBins, so MinValue 0, MaxValue 2.2 and 50 bins give 0.044 per
        ''' bin. In a freshly zeroed structure both values are 0, so the scale has to be filled in
        ''' before this is used.
        ''' </summary>
        Public Function Resolution() As Double
            '
            ' Calculates the resolution per bin.
            '
            ' Returns the delay size each bin is FROM 
            ' to the BIN above in usec
            '
            ' Bin delays are recalculated every time we
            ' resize or rename the axis
            '

            Dim dResolution As Double
            Dim dRange As Double
            dRange = Me.Range

            dResolution = dRange / CDbl(Me.NumberOfBins)

            Return dResolution
        End Function

        ''' <summary>
        ''' Span of the axis in the same units as MinValue and MaxValue. PDPDisplayHistory3D always
        ''' sets MinValue to 0, so there this equals MaxValue.
        ''' </summary>
        Public Function Range() As Double

            'returns the range in us

            Dim dRange As Double
            dRange = Me.MaxValue - Me.MinValue

            Return dRange
        End Function

#End Region

#Region " Class DATA "

        ''' <summary>
        ''' MinValue and MaxValue bound the delay axis, StepValue is the major tick spacing and
        ''' NumDecimals the label precision. RescaleAxes writes all of them together.
        ''' </summary>
        Public MinValue As Double
        Public MaxValue As Double
        Public StepValue As Double
        Public NumDecimals As Integer
        ''' <summary>
        ''' Number of equal-width bins the range is divided into; it is the divisor in Resolution.
        ''' </summary>
        Public NumberOfBins As Integer

#End Region

        'end structure
    End Structure

#End Region

#Region " Constants "

    ''' <summary>
    ''' The default delay axis spans 0 to 2 with a major step of 0.1 and a minor step of 0.05. These
    ''' apply until RescaleAxes replaces them.
    ''' </summary>
    Protected Const DEF_X_AXIS_MIN As Double = 0#
    Protected Const DEF_X_AXIS_MAX As Double = 2#
    Protected Const DEF_X_AXIS_STEP As Double = DEF_X_AXIS_MIN + 0.1#
    Protected Const DEF_X_AXIS_MINOR_STEP As Double = DEF_X_AXIS_STEP / 2.0#

    ''' <summary>
    ''' The power axis runs from -80 to 30 in steps of 10. The 110 span from YAxisRange and the 80
    ''' offset from YAxisShift both come from these two values.
    ''' </summary>
    Protected Const DEF_Y_AXIS_MIN As Double = -80#
    Protected Const DEF_Y_AXIS_MAX As Double = DEF_Y_AXIS_MIN + 110#
    Protected Const DEF_Y_AXIS_STEP As Double = 10#

#End Region


#Region " Class Global Data "
    ''' <summary>
    ''' Declared WithEvents so that m_Chart_GetTip is wired to this chart's GetTip event.
    ''' </summary>
    Protected WithEvents m_Chart As SysaVo.ChartFX.Chart

    ''' <summary>
    ''' Instrument whose channel paths decide how far the delay axis extends; displays lock on it
    ''' while reading path settings.
    ''' </summary>
    Protected m_Fader As Miroria.WirelessChEmulator.Instrument
    Protected m_XAxis As SysaVo.ChartFX.Axis
    Protected m_YAxis As SysaVo.ChartFX.Axis
    ''' <summary>
    ''' Delay scale shared between axis rescaling and sample binning.
    ''' </summary>
    Protected m_XAxisScale As XAxisScaleStructure
    Protected m_bIAmActive As Boolean = False
    ''' <summary>
    ''' Index of the instrument channel this display follows.
    ''' </summary>
    Protected m_iChannel As Integer


    ' Array of colors designed to provide a graded shading when 
    ' used for successive series in a larger chart.
    Protected PathColor() As Color = New Color() {Color.Red, Color.OrangeRed, _
                                                Color.Orange, Color.Gold, _
                                                Color.Yellow, Color.YellowGreen, _
                                                Color.Green, Color.LightSeaGreen, _
                                                Color.Blue, Color.BlueViolet, _
                                                Color.DarkViolet, Color.Indigo, _
                                                Color.IndianRed, Color.LightSalmon, _
                                                Color.Coral, Color.Khaki, _
                                                Color.LightYellow, Color.DarkSeaGreen, _
                                                Color.LightGreen, Color.Aquamarine, _
                                                Color.LightBlue, Color.Thistle, _
                                                Color.Violet, Color.PaleVioletRed}



#End Region


    '*******************************************************************************************************************
    '* Public MustOverride Sub RescaleAxes
    '*
    '*******************************************************************************************************************
    Public MustOverride Sub RescaleAxes()

    Public MustOverride Sub InitializeChart()

    Public MustOverride Sub Refresh(ByVal Sample As ChannelSample)

    Protected MustOverride Sub InitializeDataPoints(ByVal iNumOfSeries As Integer, _
                                                    ByVal iNumBins As Integer)



#Region " Constructor "

    ''' <summary>
    ''' Only stores the references; derived constructors do the chart configuration.
    ''' </summary>
    Public Sub New(ByVal ptrChart As SysaVo.ChartFX.Chart, _
                   ByVal ptrFader As Miroria.WirelessChEmulator.Instrument, _
                   ByVal iChannel As Integer)
        m_Chart = ptrChart
        m_Fader = ptrFader
        m_iChannel = iChannel
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Setting the flag also shows or hides the chart, so an inactive display is hidden as well as
    ''' flagged.
    ''' </summary>
    Public Property IAmActive() As Boolean
        Get
            IAmActive = m_bIAmActive
        End Get
        Set(ByVal Value As Boolean)
            m_bIAmActive = Value

            If (m_bIAmActive = True) Then
                m_Chart.Visible = True
            Else
                m_Chart.Visible = False
            End If
        End Set
    End Property

#End Region

#Region " Class Functions "

    ''' <summary>
    ''' Tooltip text holds the shifted plotted value. Numeric text has YAxisShift removed and is
    ''' shown to two decimals, so a plotted 60 appears as -20.00. Non-numeric text passes through
    ''' unchanged.
    ''' </summary>
    Private Sub m_Chart_GetTip(ByVal sender As Object, ByVal e As SysaVo.ChartFX.GetTipEventArgs) Handles m_Chart.GetTip
        Dim s As String
        s = e.Text

        If IsNumeric(s) Then
            Dim dDbVal, dRelVal As Double
            dDbVal = CDbl(s)
            dRelVal = dDbVal - Me.YAxisShift
            s = Format(dRelVal, "0.00")
            e.Text = s
        End If
    End Sub

    ''' <summary>
    ''' Make the Y Axis span from -80dB up to 30dB.
    ''' This gives a nice display of power delay profile.
    ''' </summary>
    ''' <remarks>
    ''' NOTE: This gives us a size of 110 (Max - Min)
    ''' </remarks>
    Protected ReadOnly Property YAxisRange() As Double
        Get
            ' 110 for the default axis of -80 to 30 dB.
            Return DEF_Y_AXIS_MAX - DEF_Y_AXIS_MIN
        End Get
    End Property

    Protected ReadOnly Property YAxisShift() As Double
        Get
            ' 80 for the default axis. Adding it to a dB power puts -80 dB at 0 on the chart, and
            ' GetTip subtracts it again.
            Return -1 * DEF_Y_AXIS_MIN
        End Get
    End Property

#End Region

End Class
